' Authenticates a user against a remote SOAP service from a card token, keeps the returned
' context, rebuilds the global VITALE card structure from the returned profile, and later signs
' invoices or destroys that context. Each public entry follows the same sequence: pick the test or
' production URL, run commonAPCVInit on the client endpoint, build the software context with
' creerContexteLPS_APCV, then send one request and save request and response as XML traces under
' the TLSI folder. State is shared through module fields and globals: lastContextAPCV must be set
' by AuthentifierAPCV before SignerAPCV or a destroy can use its identifier. Errors end in a log
' line in FisiAPCV.log and usually a popup through gererErreur. Option Compare Text makes the =
' and <> string comparisons here case-insensitive.
Option Compare Text

Imports System.ServiceModel.Description
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.ServiceModel
Imports System.IO
Imports Teleservices.ServiceSignAPCV

Public Module ApcvService

    ''' <summary>
    ''' Invoked through frmSync.Invoke after a successful authentication when sansRetour is False,
    ''' so both this delegate and frmSync must be assigned before such a call.
    ''' </summary>
    Public retourAPCV As CallBack_RetourAPCV

    Public Delegate Sub CallBack_RetourAPCV()
    ''' <summary>
    ''' Context returned by authentication or restitution; its Identifiant is copied into destroy
    ''' and sign requests. Nothing means no open context: DetruireContexteAPCV then does nothing,
    ''' and signing fails inside create_req_sign.
    ''' </summary>
    Public lastContextAPCV As ServiceAUTH_APCV.ContexteApCVRepType
    ''' <summary>
    ''' Card type of the last processed profile; create_req_sign turns type D into invoice type D
    ''' and every other value into T.
    ''' </summary>
    Public lastType As ServiceAUTH_APCV.TypeCarteType
    ''' <summary>
    ''' Set to "OK-0" when a destroy returns status Item0 and to "NOK-1" on any other status or
    ''' exception; left unchanged when there was no context to destroy.
    ''' </summary>
    Public retourDestroy As String = ""
    ''' <summary>
    ''' When True, create_req_sign sends fixed AMO organism codes instead of the ones read from the
    ''' VITALE assure record.
    ''' </summary>
    Public apcv_en_SMG As Boolean = False

    ''' <summary>
    ''' Form whose thread runs retourAPCV, so the callback can touch UI controls even though the
    ''' service call may run on another thread.
    ''' </summary>
    Public frmSync As Form

    ''' <summary>
    ''' Public entry for closing the current context: builds its own client and headers, then
    ''' delegates to DetruireContexteAPCV. Exceptions here are only logged, with no popup; the
    ''' outcome is left in retourDestroy.
    ''' </summary>
    Public Sub DetruireContexteAPCVCourant()

        Dim structMsg As String
        Try

            structMsg = "Debut Service Detruire Contexte APCV"
            interneTeleservice.Log(structMsg)

            Dim APCV As New ServiceAUTH_APCV.ServiceAUTHClient
            Dim security As New SecurityHeaderType
            Dim strURL As String = ""
            ' The qualification endpoint is chosen when encoursagrement is 1 or carte_de_test is
            ' set; otherwise the production endpoint is used. AuthentifierAPCV and SignerAPCV make
            ' the same choice.
            If encoursagrement = 1 Or carte_de_test Then
                strURL = "https://qualiflps.ecv-xp.sesam-vitale.fr:443/wssoap/apcv/auth/1/0"
            Else
                strURL = "https://ias.apcv.sesam-vitale.fr:443/wssoap/apcv/auth/1/0"
            End If
            commonAPCVInit(strURL, APCV.Endpoint)
            Dim lps As ContexteLPS = creerContexteLPS_APCV()
            DetruireContexteAPCV(APCV, lps)


        Catch ex As Exception
            structMsg = ex.Message & vbCr & vbLf & ex.StackTrace
            interneTeleservice.Log(structMsg)
        End Try

    End Sub

    ''' <summary>
    ''' Sends the destroy request only when a context is held. Only a success status clears
    ''' lastContextAPCV, so after a failure the identifier stays available for another attempt.
    ''' </summary>
    Private Sub DetruireContexteAPCV(ByRef APCV As ServiceAUTH_APCV.ServiceAUTHClient, ByRef lps As ContexteLPS)
        Try
            If lastContextAPCV IsNot Nothing Then
                Dim req As ServiceAUTH_APCV.DetruireContexteApCVReqType = create_req_destroy()
                Dim security As New SecurityHeaderType
                Dim res As ServiceAUTH_APCV.DetruireContexteApCVRepType
                res = APCV.detruireContexteApCV(security, lps, createMessageID, req)

                ' The status is compared by its enum member name; "Item0" is the only value
                ' counted as success.
                If res.CodeStatut.ToString() = "Item0" Then
                    retourDestroy = "OK-0"
                    lastContextAPCV = Nothing
                Else
                    retourDestroy = "NOK-1"
                End If

                ' The response is saved whatever its status, but only when the call itself
                ' returned without throwing.
                serializeToFile(Application.StartupPath & "/TLSI/DES_APCVResponse.xml", res, "http://www.sesam-vitale.fr/apcv/auth/1/0")
            End If
        Catch ex As Exception
            retourDestroy = "NOK-1"
            interneTeleservice.Log(ex.Message & vbCr & vbLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Object; callers assign it to ContexteLPS. Both
    ''' branches pass the same national identifier (type_Id_National + id_National) and differ only
    ''' in the application name, the code used for test versus production, and the version strings.
    ''' </summary>
    Private Function creerContexteLPS_APCV()
        Dim lps As ContexteLPS
        If nomApplication = "TELTAREX" Then
            Dim versionLpsInst As Object = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00")
            ' Replaces the value built from the assembly version, so the header carries the fixed
            ' string whatever the build number is.
            versionLpsInst = "9.04"
            If encoursagrement = 1 Or carte_de_test Then
                lps = createContexteLPS(type_Id_National + id_National, "TELTAREX", "LTS07NF19AW0", "9.04", versionLpsInst)
            Else
                lps = createContexteLPS(type_Id_National + id_National, "TELTAREX", "LTS07NF19EW1", "9.04", versionLpsInst)
            End If


        Else
            ' Writes the shared versiontc variable as a side effect, so code that reads it after
            ' any call here sees this value.
            versiontc = "2.15"
            If encoursagrement = 1 Or carte_de_test Then
                lps = createContexteLPS(type_Id_National + id_National, "TRANSCAM", "TRN00NF12AW0", "2.15", versiontc)
            Else
                lps = createContexteLPS(type_Id_National + id_National, "TRANSCAM", "TRN00NF12CW1", "2.15", versiontc)
            End If
        End If


        Return lps
    End Function
    ''' <summary>
    ''' Prepares the endpoint for any service call: appends a start line to FisiAPCV.log, picks the
    ''' billing identifier, and passes the card and professional data to
    ''' ServiceCommon.common_service_initialization. A failed initialisation is only logged and is
    ''' not reported to the caller. The process-wide HTTPS settings are applied only on success.
    ''' </summary>
    Private Sub commonAPCVInit(ByVal URL_HR As String, ByRef _Endpoint As System.ServiceModel.Description.ServiceEndpoint)

        '-------ECRITURE DANS LE LOG FONCTIONNEMENT

        Dim t_ecart_db As Long
        t_ecart_db = 0

        ' With t_ecart_db at zero the line reads date;time;REQUETE;DEB;00000000 followed by CRLF;
        ' the "00000000" format pads the number to eight digits.
        Dim FichierFisiLog As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;DEB;" & Format(t_ecart_db, "00000000") & vbCrLf

        ' The True argument appends to the log instead of overwriting it.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAPCV.log", FichierFisiLog, True)
        Dim idType = identifiant_Type + cle_Identifiant_Type
        ' In replacement mode the replacing practitioner's identifier and key take the place of
        ' the regular ones.
        If moderemplacement = 1 Then idType = identremplace + cleidentremplace

        ' Guards the PadLeft call below, which would throw on Nothing; an empty serial number
        ' becomes twelve zeros.
        If numserie Is Nothing Then numserie = ""

        ' The serial number is left-padded with zeros to twelve characters, for example "12345"
        ' becomes "000000012345"; longer values pass unchanged.
        Dim resultat_service_initialized = ServiceCommon.common_service_initialization(_Endpoint, _
                                                               False, _
                                                               idType, _
                                                               ServiceCommon.code_specialite, _
                                                               ServiceCommon.type_Id_National + ServiceCommon.id_National, _
                                                               numserie.PadLeft(12, "0"c), _
                                                               ServiceCommon.compteur, _
                                                               structures_publiques_generales.G_resCPS, _
                                                               structures_publiques_generales.G_resVitale, _
                                                               URL_HR, False)

        If Not resultat_service_initialized Then

            Dim structMsg As String
            structMsg = "Fin service APCV"
            interneTeleservice.Log(structMsg)


        Else
            '-------MISE EN PLACE DE LA GESTION DES CERTIFICATS POUR LA CONNEXION HTTPS
            ' La fonction ValiderCertificat n'accepte que les certificats SSL valides.

            Net.ServicePointManager.Expect100Continue = True
            ' ServicePointManager settings apply to the whole process, so this certificate
            ' callback and the TLS 1.2-only setting also govern every HTTPS connection opened
            ' afterwards by other code.
            Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValiderCertificat
            Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValiderCertificat
            net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12


        End If
    End Sub


    ''' <summary>
    ''' tokenVitale is used only when reconnect is False: the current context is destroyed first,
    ''' then a new one is requested with the token. With reconnect True, the server is asked to
    ''' restore the existing context instead. sansRetour skips profile processing and the callback
    ''' and keeps only the serial number. Failures are logged and shown in a popup, not thrown.
    ''' </summary>
    Public Sub AuthentifierAPCV(ByVal tokenVitale As String, Optional ByVal sansRetour As Boolean = False, Optional ByVal reconnect As Boolean = False)

        Try

            'creation du dossier de log/xml s'il n'existe pas
            Dim Folderpath As String = My.Application.Info.DirectoryPath & "\TLSI"

            ' Creates the TLSI folder before any trace or log is written, so the first
            ' serialization does not fail on a missing directory.
            If Not System.IO.Directory.Exists(Folderpath) Then
                System.IO.Directory.CreateDirectory(Folderpath)
            End If



            Dim structMsg As String
            structMsg = "Debut Service AUTH APCV"
            interneTeleservice.Log(structMsg)


            Dim APCV As New ServiceAUTH_APCV.ServiceAUTHClient
            Dim security As New SecurityHeaderType
            Dim strURL As String = ""
            If encoursagrement = 1 Or carte_de_test Then
                strURL = "https://qualiflps.ecv-xp.sesam-vitale.fr:443/wssoap/apcv/auth/1/0"
            Else
                strURL = "https://ias.apcv.sesam-vitale.fr:443/wssoap/apcv/auth/1/0"
            End If
            commonAPCVInit(strURL, APCV.Endpoint)
            Dim lps As ContexteLPS = creerContexteLPS_APCV()

            Try


                ' Releases the previous context before authenticating, so lastContextAPCV is not
                ' overwritten while the server still holds the old one.
                If Not reconnect Then DetruireContexteAPCV(APCV, lps)


                If reconnect Then
                    ' No fields are set on the restitution request; the caller is identified only
                    ' by the headers passed alongside it.
                    Dim req As New ServiceAUTH_APCV.RestituerContexteApCVReqType
                    Dim reqAuth As New ServiceAUTH_APCV.restituerContexteApCVRequest(security, lps, createMessageID, req)
                    ' The wrapped request object exists only to produce this trace; the actual
                    ' call passes the same parts as separate arguments.
                    serializeToFile(Application.StartupPath & "/TLSI/testAPCV_AUTH.xml", reqAuth, "http://www.sesam-vitale.fr/apcv/auth/1/0")

                    'appel du service
                    Dim res As ServiceAUTH_APCV.RestituerContexteApCVRepType
                    res = APCV.restituerContexteApCV(security, lps, createMessageID, req)
                    serializeToFile(Application.StartupPath & "/TLSI/AUTH_APCVResponse.xml", res, "http://www.sesam-vitale.fr/apcv/auth/1/0")


                    ' Status Item1 means the context can no longer be restored: the stored context
                    ' is dropped and the user is asked to authenticate again. Every other status
                    ' is treated as valid.
                    If res.CodeStatut = ServiceAUTH_APCV.CodeStatutRestituerContexteApCVType.Item1 Then
                        lastContextAPCV = Nothing
                        'Erreur ModeDegrade
                        teleservices_librairie.afficherPopUp("Contexte non valide, veuillez vous authentifier à nouveau", popupErreurType.erreur)

                    Else
                        lastContextAPCV = res.ContexteApCV
                        ' The result is not checked and no callback is raised in reconnect mode.
                        ' The profile still refills VITALE and numserie.
                        handle_APCV_response_2(res.ProfilApCV)
                        numserie = res.ProfilApCV.Identification.numSerie

                    End If

                Else
                    Dim req As ServiceAUTH_APCV.AuthentifierUtilisateurProximiteReqType = create_req_auth(tokenVitale)
                    Dim reqAuth As New ServiceAUTH_APCV.authentifierUtilisateurProximiteRequest(security, lps, createMessageID, req)
                    serializeToFile(Application.StartupPath & "/TLSI/testAPCV_AUTH.xml", reqAuth, "http://www.sesam-vitale.fr/apcv/auth/1/0")

                    'appel du service
                    Dim res As ServiceAUTH_APCV.AuthentifierUtilisateurProximiteRepType
                    res = APCV.authentifierUtilisateurProximite(security, lps, createMessageID, req)
                    serializeToFile(Application.StartupPath & "/TLSI/AUTH_APCVResponse.xml", res, "http://www.sesam-vitale.fr/apcv/auth/1/0")
                    ' Stored before the profile is processed, so the context is kept even if
                    ' handle_APCV_response_2 later fails.
                    lastContextAPCV = res.ContexteApCV

                    If sansRetour Then
                        numserie = res.ProfilApCV.Identification.numSerie
                    Else
                        ' Invoke runs retourAPCV synchronously on frmSync's thread and only when
                        ' the profile was loaded without error; it needs the form's handle to
                        ' exist.
                        If handle_APCV_response_2(res.ProfilApCV) Then
                            frmSync.Invoke(retourAPCV)
                        End If
                    End If

                End If


                structMsg = "Fin service APCV"
                interneTeleservice.Log(structMsg)

            Catch fault As FaultException
                Dim messageFault As String = ""
                Dim faultString As String = ServiceCommon.GetMessageFault(fault, messageFault)
                Dim FichierFisiLog As String = DateTime.Now.ToLongDateString & ": message id = " & lps.Id & ": cps = " & ServiceCommon.id_National & ": lpsInst = " & lps.LPS.Instance & " : erreur = " & faultString
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAPCV.log", FichierFisiLog, True)

                gererErreur(faultString)

            End Try

        Catch pex As ServiceModel.CommunicationObjectAbortedException
            Dim FichierFisiLog = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & pex.Message & vbCrLf
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAPCV.log", FichierFisiLog, True)
            gererErreur(pex.Message)

        Catch Ex As System.ServiceModel.CommunicationException
            ' Transport-level failure: a ping to a public host with a 500 ms timeout checks
            ' connectivity, then the message is taken from the SOAP fault body when one can be
            ' read, or from Ex.Message otherwise.
            Dim msg = ""

            ' check internet connexion -------------------------------------------------- debut
            Dim oPing As New System.Net.NetworkInformation.Ping
            Dim oPingReply As System.Net.NetworkInformation.PingReply

            Dim FichierFisiLog As String
            Try
                oPingReply = oPing.Send("google.fr", 500)
                If oPingReply.Status = Net.NetworkInformation.IPStatus.Success Then
                    'Le lien est OK
                Else
                    msg = ("Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements")
                End If
            Catch exping As Exception
                msg = ("Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements")
            End Try
            ' check internet connexion -------------------------------------------------- fin

            If Ex.InnerException IsNot Nothing Then

                Try
                    ' DirectCast throws if the inner exception is not a WebException, and
                    ' webex.Response is Nothing when no reply arrived. Both cases, and a body that
                    ' is not XML, fall into the Catch below and use Ex.Message.
                    Dim webex = DirectCast(Ex.InnerException, Net.WebException)

                    Dim stream As Stream = webex.Response.GetResponseStream()
                    Dim sr As New StreamReader(stream, System.Text.Encoding.UTF8)
                    ' The Finally closes the reader even when the body fails to parse as XML.
                    Try
                        Dim xdoc As XDocument = XDocument.Parse(sr.ReadToEnd)
                        xdoc.Save(Application.StartupPath & "/TLSI/AUTH_APCV_ERROR.xml")
                    Finally
                        sr.Close()
                    End Try
                    ' The fault text is read back from the file just saved, so that file also
                    ' serves as a trace of the last error.
                    msg = handle_APCV_fault(Application.StartupPath & "/TLSI/AUTH_APCV_ERROR.xml")
                Catch exbis As Exception
                    msg = Ex.Message
                End Try


            Else

                msg = Ex.Message

            End If

            FichierFisiLog = DateTime.Now.ToLongDateString & ": cps = " & ServiceCommon.id_National & " : erreur = " & msg

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAPCV.log", FichierFisiLog, True)

            gererErreur(msg)
        Catch Exctab As System.Threading.ThreadAbortException
            Dim FichierFisiLog = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;Thread Aborted" & vbCrLf
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAPCV.log", FichierFisiLog, True)


        Catch tsex As TLSi_AssertionLibrary.AssertionException

            Dim FichierFisiLog = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & tsex.Message & vbCrLf

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAPCV.log", FichierFisiLog, True)
            ' ToString is shown instead of Message, so the popup also carries the exception type
            ' and stack trace.
            gererErreur(tsex.ToString)

        Catch Ex As Exception
            Dim FichierFisiLog = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & Ex.Message & vbCrLf

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAPCV.log", FichierFisiLog, True)
            gererErreur(Ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Accepts the server certificate only when the SSL policy reports no error; a name mismatch,
    ''' chain problem or missing certificate makes the HTTPS connection fail.
    ''' </summary>
    Private Function ValiderCertificat(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean

        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Requires a prior successful AuthentifierAPCV, because create_req_sign reads
    ''' lastContextAPCV.Identifiant; without it the resulting NullReferenceException reaches the
    ''' general handler. Returns the raw response without checking its status, or Nothing after any
    ''' handled failure, so callers must test for Nothing.
    ''' </summary>
    Public Function SignerAPCV(ByVal facture As Structures_publiques_services.FactureAPCV) As ServiceSignAPCV.SignerVitaleRepType
        Try
            Dim structMsg As String
            structMsg = "Debut Service Signature APCV"
            interneTeleservice.Log(structMsg)
            Dim APCV As New ServiceSignAPCV.ServiceSIGNClient
            Dim security As New SecurityHeaderType
            Dim strURL As String = ""
            If encoursagrement = 1 Or carte_de_test Then
                ' No port is given in this URL, so the HTTPS default of 443 applies, the same as
                ' the explicit port used for production.
                strURL = "https://qualiflps.ecv-xp.sesam-vitale.fr//wssoap/apcv/sign/1/0"
            Else
                strURL = "https://ias.apcv.sesam-vitale.fr:443/wssoap/apcv/sign/1/0"
            End If
            commonAPCVInit(strURL, APCV.Endpoint)
            Dim lps As ContexteLPS = creerContexteLPS_APCV()

            Try

                Dim req As ServiceSignAPCV.SignerVitaleReqType = create_req_sign(facture)
                serializeToFile(Application.StartupPath & "/TLSI/testAPCV_SIGN.xml", req, "http://www.sesam-vitale.fr/apcv/auth/1/0")

                'appel du service
                Dim res As ServiceSignAPCV.SignerVitaleRepType
                res = APCV.signerVitale(security, lps, ServiceCommon.createMessageID(), req)
                serializeToFile(Application.StartupPath & "/TLSI/SIGN_APCVResponse.xml", res, "http://www.sesam-vitale.fr/apcv/auth/1/0")

                Return res

            Catch fault As FaultException
                Dim messageFault As String = ""
                Dim faultString As String = ServiceCommon.GetMessageFault(fault, messageFault)
                Dim FichierFisiLog As String = DateTime.Now.ToLongDateString & ": message id = " & lps.Id & ": cps = " & ServiceCommon.id_National & ": lpsInst = " & lps.LPS.Instance & " : erreur = " & faultString
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAPCV.log", FichierFisiLog, True)

                gererErreur(faultString)
                Return Nothing
            End Try


        Catch pex As ServiceModel.CommunicationObjectAbortedException
            ' An aborted channel returns Nothing with no log line and no popup.
            Return Nothing
        Catch Ex As System.ServiceModel.CommunicationException
            Dim msg = ""

            ' check internet connexion -------------------------------------------------- debut
            Dim oPing As New System.Net.NetworkInformation.Ping
            Dim oPingReply As System.Net.NetworkInformation.PingReply

            Dim FichierFisiLog As String
            Try
                oPingReply = oPing.Send("google.fr", 500)
                If oPingReply.Status = Net.NetworkInformation.IPStatus.Success Then
                    'Le lien est OK
                Else
                    msg = ("Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements")
                End If
            Catch exping As Exception
                msg = ("Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements")
            End Try
            ' check internet connexion -------------------------------------------------- fin

            If Ex.InnerException IsNot Nothing Then

                Try
                    Dim webex = DirectCast(Ex.InnerException, Net.WebException)

                    Dim stream As Stream = webex.Response.GetResponseStream()
                    Dim sr As New StreamReader(stream, System.Text.Encoding.UTF8)
                    Dim xdoc As XDocument = XDocument.Parse(sr.ReadToEnd)
                    ' The same error file name as authentication is used, so each error overwrites
                    ' the previous one.
                    xdoc.Save(Application.StartupPath & "/TLSI/AUTH_APCV_ERROR.xml")
                    sr.Close()
                    ' handle_APCV_fault throws when the saved body has no soap:Fault element; the
                    ' Catch below then falls back to Ex.Message.
                    msg = handle_APCV_fault(Application.StartupPath & "/TLSI/AUTH_APCV_ERROR.xml")
                Catch exbis As Exception
                    msg = Ex.Message
                End Try


            Else

                msg = Ex.Message

            End If

            FichierFisiLog = DateTime.Now.ToLongDateString & ": cps = " & ServiceCommon.id_National & " : erreur = " & msg

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAPCV.log", FichierFisiLog, True)
            gererErreur(msg)
            Return Nothing
        Catch Exctab As System.Threading.ThreadAbortException
            Dim FichierFisiLog = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;Thread Aborted" & vbCrLf
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAPCV.log", FichierFisiLog, True)
            Return Nothing

        Catch tsex As TLSi_AssertionLibrary.AssertionException

            Dim FichierFisiLog = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & tsex.Message & vbCrLf

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAPCV.log", FichierFisiLog, True)
            gererErreur(tsex.ToString)
            Return Nothing

        Catch Ex As Exception
            Dim FichierFisiLog = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & Ex.Message & vbCrLf

            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAPCV.log", FichierFisiLog, True)
            gererErreur(Ex.Message)
            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Marks the IMT execution status as in error, timestamps it on medecinIMT and triggers the
    ''' given callback through IMTservice.
    ''' </summary>
    Private Sub gereErreur(ByVal methode As BasicCallbackMethode)
        statutIMT_exec = statutIMTType.EnErreur
        IMTservice.medecinIMT.temps = Date.Now
        IMTservice.lanceCallBack(methode)
    End Sub

    ''' <summary>
    ''' Tokens starting with "?DE" are remapped as if typed with the wrong keyboard layout before
    ''' sending. The billing identifier here ignores moderemplacement, unlike commonAPCVInit, and
    ''' the specialty comes from vrai_code_specialite.
    ''' </summary>
    Private Function create_req_auth(ByVal tokenVitale As String) As ServiceAUTH_APCV.AuthentifierUtilisateurProximiteReqType
        Dim req As New ServiceAUTH_APCV.AuthentifierUtilisateurProximiteReqType
        If tokenVitale.StartsWith("?DE") Then tokenVitale = Azerty2Qwerty(tokenVitale)
        req.Donnees = tokenVitale
        req.ProfessionnelSante = New ServiceAUTH_APCV.ProfessionnelSanteType

        req.ProfessionnelSante.CodeSpecialiteAMO = vrai_code_specialite
        req.ProfessionnelSante.IdentifiantFacturation = identifiant_Type + cle_Identifiant_Type

        Return req
    End Function

    ''' <summary>
    ''' Requires lastContextAPCV to be set; DetruireContexteAPCV, its caller here, checks this
    ''' before calling.
    ''' </summary>
    Private Function create_req_destroy() As ServiceAUTH_APCV.DetruireContexteApCVReqType

        Dim req As New ServiceAUTH_APCV.DetruireContexteApCVReqType

        req.ContexteApCV = New ServiceAUTH_APCV.ContexteApCVReqType
        req.ContexteApCV.Identifiant = lastContextAPCV.Identifiant

        Return req
    End Function

    ''' <summary>
    ''' Builds the signature request from the invoice argument and from globals already filled for
    ''' the current patient, card and practitioner: NIR values, names, VITALE.assure fields, situcps
    ''' and bloc1cps. Those must be loaded, and lastContextAPCV must be set, before it runs.
    ''' </summary>
    Private Function create_req_sign(ByVal facture As Structures_publiques_services.FactureAPCV) As ServiceSignAPCV.SignerVitaleReqType

        Dim req As New ServiceSignAPCV.SignerVitaleReqType
        req.ContexteApCV = New ServiceSignAPCV.ContexteApCVReqType
        req.ContexteApCV.Identifiant = lastContextAPCV.Identifiant

        req.Facture = New ServiceSignAPCV.FactureType
        req.Facture.NIRAssure = New ServiceSignAPCV.NIRType
        req.Facture.NIRAssure.Value = NIR_Assure
        req.Facture.NIRAssure.cle = cle_NIR_Assure

        If lastType = ServiceAUTH_APCV.TypeCarteType.D Then
            req.Facture.type = ServiceSignAPCV.TypeFactureType.D
        Else
            req.Facture.type = ServiceSignAPCV.TypeFactureType.T
        End If

        req.ResumeFacture = New ServiceSignAPCV.ResumeFactureType
        req.ResumeFacture.Beneficiaire = New ServiceSignAPCV.BeneficiaireType

        req.ResumeFacture.Beneficiaire.NIRCertifie = New ServiceSignAPCV.NIRType
        req.ResumeFacture.Beneficiaire.NIRCertifie.Value = NIR_Beneficiaire
        req.ResumeFacture.Beneficiaire.NIRCertifie.cle = cle_NIR_Beneficiaire
        ' IIf evaluates both branches, so nom_patronymique must not be Nothing. An empty family
        ' name leaves the element unset instead of sending an empty string.
        req.ResumeFacture.Beneficiaire.NomFamille = IIf(nom_patronymique.Length = 0, Nothing, nom_patronymique)
        req.ResumeFacture.Beneficiaire.NomUsage = nom_usuel
        req.ResumeFacture.Beneficiaire.Prenom = prenom_beneficiaire

        ' VB string comparison treats Nothing as "", so a Nothing AMC number also skips the AMC
        ' organism.
        If facture.numeroAMC <> "" Then
            req.ResumeFacture.Beneficiaire.OrganismeAMC = New ServiceSignAPCV.OrganismeAMCType
            req.ResumeFacture.Beneficiaire.OrganismeAMC.numeroAMC = facture.numeroAMC
        End If

        req.ResumeFacture.Beneficiaire.OrganismeAMO = New ServiceSignAPCV.OrganismeAMOType

        If apcv_en_SMG Then
            req.ResumeFacture.Beneficiaire.OrganismeAMO.codeRegime = "08"   'PARTICULIER
            req.ResumeFacture.Beneficiaire.OrganismeAMO.codeCaisse = "835"
            req.ResumeFacture.Beneficiaire.OrganismeAMO.codeCentre = "0300"
        Else
            ' These codes come from the assure record filled by handle_APCV_response_2 during
            ' authentication.
            req.ResumeFacture.Beneficiaire.OrganismeAMO.codeRegime = VITALE.assure.Fields(VITALE_CODE_REGIME)
            req.ResumeFacture.Beneficiaire.OrganismeAMO.codeCaisse = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)
            req.ResumeFacture.Beneficiaire.OrganismeAMO.codeCentre = VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)
        End If

        req.ResumeFacture.ProfessionnelSante = New ServiceSignAPCV.ProfessionnelSanteType

        req.ResumeFacture.ProfessionnelSante.IdentifiantFacturation = identifiant_Type + cle_Identifiant_Type
        req.ResumeFacture.ProfessionnelSante.IdNatPS = id_National

        ' The structure's name is used only when both the structure identifier and its name are
        ' non-empty; otherwise the card holder's first and last names are joined with a space. And
        ' evaluates both sides.
        If situcps(situec).Fields(CPS_IDENT_STRUCTURE) <> "" And situcps(situec).Fields(CPS_RAISON_SOCIALE_STRUCTURE) <> "" Then
            req.ResumeFacture.ProfessionnelSante.Nom = StringUtil.ucasejc(situcps(situec).Fields(CPS_RAISON_SOCIALE_STRUCTURE))
        Else
            req.ResumeFacture.ProfessionnelSante.Nom = StringUtil.ucasejc(bloc1cps.Fields(CPS_PRENOM)) & " " & StringUtil.ucasejc(bloc1cps.Fields(CPS_NOM))
        End If

        req.ResumeFacture.Resume = New ServiceSignAPCV.ResumeType

        ' Forces "." as the decimal separator on the current thread so amounts format as "12.50"
        ' rather than "12,50" under a French culture. The new culture stays on the thread after
        ' this method returns and also affects later formatting and parsing there.
        Dim cultEN As String, culture As System.Globalization.CultureInfo
        cultEN = System.Threading.Thread.CurrentThread.CurrentCulture.Name
        culture = New System.Globalization.CultureInfo(cultEN)
        If culture.NumberFormat.NumberDecimalSeparator <> "." Then
            culture.NumberFormat.NumberDecimalSeparator = "."
            System.Threading.Thread.CurrentThread.CurrentCulture = culture
        End If
        req.ResumeFacture.Resume.DateFacture = facture.dateFacture
        ' The "0.00" format rounds to two decimals and always prints them: 12.5 gives "12.50" and
        ' 3 gives "3.00".
        req.ResumeFacture.Resume.MontantPaye = facture.montantPaye.ToString("0.00")
        req.ResumeFacture.Resume.MontantTotalFacture = facture.montantFacture.ToString("0.00")
        req.ResumeFacture.Resume.NumeroFacture = facture.numeroFacture

        Dim sha1Obj As System.Security.Cryptography.SHA1CryptoServiceProvider = New System.Security.Cryptography.SHA1CryptoServiceProvider()


        req.Facture.DonneeFSE = facture.donneeFSE
        req.Facture.DonneeDRE = facture.donneeDRE


        req.Facture.NIRAssure = New ServiceSignAPCV.NIRType
        req.Facture.NIRAssure.Value = NIR_Assure
        req.Facture.NIRAssure.cle = cle_NIR_Assure


        ' The array is sized from the prestation count; with zero prestations the bound is -1,
        ' which VB turns into an empty array, so the loop does not run and an empty list is sent.
        Dim ListePrestation(facture.prest.Count - 1) As ServiceSignAPCV.PrestationType
        Dim Prestation As ServiceSignAPCV.PrestationType
        For i = 0 To facture.prest.Count - 1
            Prestation = New ServiceSignAPCV.PrestationType
            ' Each prestation tuple holds the act code, the amount and the execution date, in that
            ' order.
            Prestation.CodeActe = facture.prest(i).Item1
            Prestation.Montant = facture.prest(i).Item2.ToString("0.00")
            Prestation.DateExecution = facture.prest(i).Item3
            ListePrestation(i) = Prestation
        Next
        req.ResumeFacture.Resume.ListePrestation = ListePrestation


        Return req

    End Function

    ''' <summary>
    ''' Reads the first element whose qualified name is exactly "soap:Fault", so a different prefix
    ''' finds nothing and causes a NullReferenceException. Its result has the form reason, CRLF,
    ''' detail, then " (code: X)". Children are matched case-insensitively by local name; the code
    ''' is read by position as the seventh attribute of the detail's first child, so an element with
    ''' fewer attributes throws.
    ''' </summary>
    Private Function handle_APCV_fault(ByVal path As String) As String

        Dim reason = "", code = "", detail = ""
        Dim xdoc As New Xml.XmlDocument
        xdoc.Load(path)

        Dim fault_node As Xml.XmlNodeList = xdoc.DocumentElement.GetElementsByTagName("soap:Fault")
        Dim elem As Xml.XmlNode = fault_node(0)
        For Each child As Xml.XmlNode In elem.ChildNodes
            Select Case child.LocalName.ToUpper
                Case "REASON"
                    reason = child.FirstChild.InnerText
                Case "DETAIL"
                    detail = child.FirstChild.InnerText
                    code = child.FirstChild.Attributes(6).InnerText
                Case Else
            End Select
        Next

        Return reason + vbCrLf + detail + " (code: " + code + ")"

    End Function

    Public Function handle_APCV_response(Optional ByVal path_reponse As String = Nothing) As Boolean

        Dim xdoc As New Xml.XmlDocument

        ' With Option Compare Text an empty path also equals Nothing, so both fall back to
        ' DMTResponse.xml in the TLSI folder.
        If path_reponse <> Nothing Then
            xdoc.Load(path_reponse)
        Else
            xdoc.Load(My.Application.Info.DirectoryPath & "\TLSI\DMTResponse.xml")
        End If


        ' Only the first REPMTRAIT element is walked; if there is none, rptnode is Nothing and the
        ' loop throws to the caller, since this function has no handler.
        Dim REPMTRAIT_node As Xml.XmlNodeList = xdoc.DocumentElement.GetElementsByTagName("REPMTRAIT")
        Dim rptnode As Xml.XmlNode = REPMTRAIT_node(0)

        Dim sousnode As Xml.XmlNode
        For Each child As Xml.XmlNode In rptnode.ChildNodes

            Select Case child.LocalName.ToUpper
                Case "DECLARATION"
                    For Each sschild As Xml.XmlNode In child.ChildNodes
                        Select Case sschild.LocalName.ToUpper
                            Case "ORGANISME"
                                For Each sousnode In sschild.ChildNodes
                                    Select Case sousnode.LocalName.ToUpper
                                        Case "GRANDREGIME"

                                        Case "ORGANISME"

                                        Case "NOM"

                                    End Select
                                Next
                            Case "NUMERO"

                        End Select
                    Next
                Case "TEMPS"
            End Select
        Next


        If NIR_Beneficiaire <> "" Then
        Else
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the global VITALE card structure from the service profile: warns when the card is a
    ''' demonstration one, records its type in lastType, fills the assure record and then one
    ''' beneficiary record per person. Any missing nested element raises an exception, which is
    ''' logged and shown, and the result is False. True means VITALE is fully loaded.
    ''' </summary>
    Public Function handle_APCV_response_2(ByRef profilAPCV As ServiceAUTH_APCV.ProfilApCVType) As Boolean
        Try
            'Erreur ModeDegrade
            If profilAPCV.Identification.type = ServiceAUTH_APCV.TypeCarteType.D Then
                teleservices_librairie.afficherPopUp("Attention Support ApCV de démonstration", popupErreurType.erreur)
            End If
            lastType = profilAPCV.Identification.type

            Call chargerconstcommelirevitale()
            Call chargerconstcommedroitsvitaleunquarante()

            numserie = profilAPCV.Identification.numSerie     'RUBIS1.5

            ' A new cartevitale replaces the previous one, so no data from an earlier card
            ' remains.
            VITALE = New cartevitale
            VITALE.accidenttravail.Type = 0
            VITALE.accidenttravail.Fields = New String(0) {}
            VITALE.accidenttravail.FieldsCount = 0
            VITALE.amofamille.Type = 0
            VITALE.amofamille.Fields = New String(0) {}
            VITALE.amofamille.FieldsCount = 0

            VITALE.Initialize()

            VITALE.cbenef(1).nbdonneescomp = 0
            VITALE.cbenef(1).nbmutuelle = 0
            VITALE.cbenef(1).nbpercc = 0
            VITALE.cbenef(1).nbperdamo = 0
            VITALE.cbenef(1).nbpermutuelle = 0

            ' New String(14) gives fifteen slots, indices 0 to 14, which the VITALE_* indices
            ' below must stay within.
            VITALE.assure.Fields = New String(14) {}
            VITALE.assure.Type = ASSURE_TYPE    'TYPE ASSURE

            VITALE.assure.Fields(VITALE_NUMERO_SERIE) = profilAPCV.Identification.numSerie  'Numero Serie
            VITALE.assure.Fields(VITALE_TYPE_IDENTIFICATION) = profilAPCV.Identification.type 'Type Identification
            VITALE.assure.Fields(VITALE_NUMERO_IMMAT) = profilAPCV.Utilisateur.CarteVitaleIndividu.IdentiteAMO.ContratAMO.NIRAssure.Value 'NIR ASSURE
            VITALE.assure.Fields(VITALE_CLE_MATRICULE) = profilAPCV.Utilisateur.CarteVitaleIndividu.IdentiteAMO.ContratAMO.NIRAssure.cle 'CLE NIR ASSURE
            VITALE.assure.Fields(VITALE_CODE_REGIME) = profilAPCV.Utilisateur.CarteVitaleIndividu.IdentiteAMO.ContratAMO.OrganismeAMO.codeRegime 'CODE REGIME
            VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = profilAPCV.Utilisateur.CarteVitaleIndividu.IdentiteAMO.ContratAMO.OrganismeAMO.codeCentre 'CENTRE GESTIONNAIRE
            VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = profilAPCV.Utilisateur.CarteVitaleIndividu.IdentiteAMO.ContratAMO.OrganismeAMO.codeCaisse 'CAISSE GESTIONNAIRE
            VITALE.assure.Fields(VITALE_CODE_GESTION) = "00" 'CODE GESTION

            If profilAPCV.Individu IsNot Nothing Then
                ' Index 0 is left unused, index 1 holds the card user, and the additional
                ' individuals take 2 onward. For example, two individuals give ReDim benef(3) with
                ' slots 0 to 3, filled at 1, 2 and 3.
                ReDim VITALE.benef(profilAPCV.Individu.Length + 1)

            Else
                ReDim VITALE.benef(1)
            End If


            ' New String(17) gives eighteen slots, indices 0 to 17.
            VITALE.benef(1).Fields = New String(17) {}
            VITALE.benef(1).FieldsCount = BENEFICIAIRE_FIELDS_COUNT
            VITALE.benef(1).Type = BENEFICIAIRE_TYPE  'Type Beneficiaire
            VITALE.benef(1).Fields(VITALE_NOM_PATRO) = videsinothing(profilAPCV.Utilisateur.CarteVitaleIndividu.IdentiteAMO.NomFamille) 'Nom Patronymique
            VITALE.benef(1).Fields(VITALE_NOM_USUEL) = profilAPCV.Utilisateur.CarteVitaleIndividu.IdentiteAMO.NomUsage 'Nom Usuel
            VITALE.benef(1).Fields(VITALE_PRENOM) = profilAPCV.Utilisateur.CarteVitaleIndividu.IdentiteAMO.Prenom 'Prenom

            Dim datenaiss As String = profilAPCV.Utilisateur.CarteVitaleIndividu.IdentiteAMO.DateNaissance.Value
            ' Expects the date as AAAA-MM-JJ with separators at positions 4 and 7 and turns it
            ' into AAAAMMJJ0000; a shorter value makes Substring throw, which lands in the Catch
            ' below.
            VITALE.benef(1).Fields(VITALE_DATE_NAISSANCE) = datenaiss.Substring(0, 4) + datenaiss.Substring(5, 2) + datenaiss.Substring(8, 2) + "0000" 'Format AAAAMMJJ0000
            VITALE.benef(1).Fields(VITALE_RANG_GEMELLAIRE) = profilAPCV.Utilisateur.CarteVitaleIndividu.IdentiteAMO.DateNaissance.rang 'Rang Gemellaire
            VITALE.benef(1).Fields(VITALE_NIR_CERTIFIE) = profilAPCV.Utilisateur.CarteVitaleIndividu.IdentiteAMO.NIRCertifie.Value 'NIR CERTIFIE
            VITALE.benef(1).Fields(VITALE_CLE_NIR_CERTIFIE) = profilAPCV.Utilisateur.CarteVitaleIndividu.IdentiteAMO.NIRCertifie.cle 'CLE NIR CERTIFIE
            ' The card user always gets quality "0"; additional individuals take the quality sent
            ' by the service.
            VITALE.benef(1).Fields(VITALE_QUALITE) = "0" 'QUALITE

            If profilAPCV.Individu IsNot Nothing Then
                For i As Integer = 0 To profilAPCV.Individu.Length - 1

                    VITALE.benef(i + 2).Fields = New String(17) {}
                    VITALE.benef(i + 2).FieldsCount = BENEFICIAIRE_FIELDS_COUNT
                    VITALE.benef(i + 2).Type = BENEFICIAIRE_TYPE  'Type Beneficiaire
                    VITALE.benef(i + 2).Fields(VITALE_NOM_PATRO) = videsinothing(profilAPCV.Individu(i).CarteVitaleIndividu.IdentiteAMO.NomFamille) 'Nom Patronymique
                    VITALE.benef(i + 2).Fields(VITALE_NOM_USUEL) = videsinothing(profilAPCV.Individu(i).CarteVitaleIndividu.IdentiteAMO.NomUsage) 'Nom Usuel
                    VITALE.benef(i + 2).Fields(VITALE_PRENOM) = profilAPCV.Individu(i).CarteVitaleIndividu.IdentiteAMO.Prenom 'Prenom

                    datenaiss = profilAPCV.Individu(i).CarteVitaleIndividu.IdentiteAMO.DateNaissance.Value
                    VITALE.benef(i + 2).Fields(VITALE_DATE_NAISSANCE) = datenaiss.Substring(0, 4) + datenaiss.Substring(5, 2) + datenaiss.Substring(8, 2) + "0000" 'Format AAAAMMJJ0000
                    VITALE.benef(i + 2).Fields(VITALE_RANG_GEMELLAIRE) = profilAPCV.Individu(i).CarteVitaleIndividu.IdentiteAMO.DateNaissance.rang 'Rang Gemellaire
                    VITALE.benef(i + 2).Fields(VITALE_NIR_CERTIFIE) = profilAPCV.Individu(i).CarteVitaleIndividu.IdentiteAMO.NIRCertifie.Value 'NIR CERTIFIE
                    VITALE.benef(i + 2).Fields(VITALE_CLE_NIR_CERTIFIE) = profilAPCV.Individu(i).CarteVitaleIndividu.IdentiteAMO.NIRCertifie.cle 'CLE NIR CERTIFIE
                    VITALE.benef(i + 2).Fields(VITALE_QUALITE) = profilAPCV.Individu(i).CarteVitaleIndividu.IdentiteAMO.Qualite 'QUALITE
                Next
            End If


            Return True
        Catch ex As Exception
            interneTeleservice.Log(ex.Message & vbCr & vbLf & ex.StackTrace)
            gererErreur(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Every error path in this module reports here, as a critical popup whose fixed heading is
    ''' followed by two blank lines and the given text.
    ''' </summary>
    Private Sub gererErreur(ByVal erreur As String)

        Dim msg = "Une erreur est survenue durant l'appel du service." & vbCrLf & vbCrLf + erreur
        teleservices_librairie.afficherPopUp(msg, popupErreurType.erreurCritique)

    End Sub

    ''' <summary>
    ''' Replaces each character found in the first table with the character at the same index in the
    ''' second; characters not found pass unchanged. Both tables have 71 characters, so any index
    ''' found is valid. For example, 'a' (index 0) becomes 'q' and '&amp;' (index 60) becomes '1'.
    ''' IndexOf on a Char is case-sensitive, so upper and lower case use their own entries.
    ''' </summary>
    Private Function Azerty2Qwerty(ByVal strTexteAModifier As String) As String
        Dim lettres_azerty As String
        Dim lettres_qwerty As String
        Dim texte_modifie As String
        Dim pos_index As Integer

        lettres_azerty = "azertyuiopqsdfghjklmwxcvbn,;:!AZERTYUIOPQSDFGHJKLMWXCVBN?./§&é""'(-è_çà)"
        lettres_qwerty = "qwertyuiopasdfghjkl;zxcvbnm,./QWERTYUIOPASDFGHJKL;ZXCVBNM,./1234567890-"
        texte_modifie = ""

        For Each unechar As Char In strTexteAModifier
            pos_index = lettres_azerty.IndexOf(unechar)
            If Not pos_index = -1 Then
                texte_modifie = texte_modifie & (lettres_qwerty.ElementAt(pos_index))
            Else
                texte_modifie = texte_modifie & unechar
            End If
        Next

        Return (texte_modifie)
    End Function

End Module
