' Sends a file as a single-part SMTP message. A module-level SmtpClient and sender address are set
' up first by initialiserClientSMTPDeFISISV32_Ini or initialiserClientSMTP, and envoyerSMTP relies
' on them being set. envoyerSMTP reads the caller's stream, gzip-compresses it through the
' Fisisv32 routines when the file type asks for it, and encrypts it with a recipient certificate.
' That certificate comes from the store, an LDAP directory or a local PEM file, and must pass a
' revocation-list check and an expiry check before the payload is attached and sent. A send that
' fails with a "new connection required" message rebuilds the client from its own settings and is
' retried once. Option Compare Text makes every = comparison in this module case-insensitive,
' including the "/Z" and ".rtf" tests.
Option Compare Text

Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Mail
Imports System.Security.Cryptography.X509Certificates
Imports System.ComponentModel
Imports Teleservices.StreamUtil
Imports Teleservices.accesMSSante
Imports System.IO.Compression

''' <summary>
''' Module-level state, client and adresseExpediteur, is shared by every caller, so the last
''' initialisation decides the server and sender for all later sends.
''' </summary>
Public Module SMTPUtil

    ' ATTENTION : 
    ' PRENDRE VERSION ICI :: pour les piece jointes cryptées et les envois génériques
    Public Class appelSmtpStructure
        ''' <summary>
        ''' envoyerSMTP refuses to send and shows a popup when this is empty.
        ''' </summary>
        Public adresseDestinataire As String = ""
        Public bodyMessage As String = ""
        Public sujetMessage As String = ""
        ''' <summary>
        ''' A value ending in "/Z" or "/ZK", in any case, triggers compression; any non-empty value
        ''' is also sent as the Content-Description header.
        ''' </summary>
        Public typeFichier As String = ""
        ''' <summary>
        ''' Rewound to position 0 and read in full by envoyerSMTP, so it must support seeking.
        ''' </summary>
        Public fluxATransmettre As Stream = Nothing
        ''' <summary>
        ''' An ".rtf" extension, in any case, makes the payload a normal attachment; any other name
        ''' makes it an alternate view typed Application/EDI-consent with this name.
        ''' </summary>
        Public nomFichierJoint As String = ""
        Public piecesJointes As List(Of pieceJointe) = Nothing

        ''' <summary>
        ''' Empty means no encryption: the payload is sent compressed or raw, and only a log line
        ''' records it.
        ''' </summary>
        Public nomCertificat As String = ""
        ''' <summary>
        ''' When True, nomCertificat is taken as the path of a PEM file and loaded directly,
        ''' bypassing the store and the LDAP lookup.
        ''' </summary>
        Public certificatPEM_local As Boolean = False
        ''' <summary>
        ''' Passed to getCertificate, where only True allows an LDAP lookup and a local .cer
        ''' fallback when the store has no certificate.
        ''' </summary>
        Public certificatSesamVitale As Boolean = False 'le certificat  trouvé dans l'annuaire LDAP 1.2.250.1.213.1.1.4.46
        ''' <summary>
        ''' Embedded as the file name inside the gzip output by CompressZLIB_FisiSV32_data_nom.
        ''' </summary>
        Public nomDuFichierCompresse As String = ""
    End Class

    ''' <summary>
    ''' Set by SendCompletedCallback once an asynchronous send finishes, whatever its outcome, so it
    ''' marks completion rather than success.
    ''' </summary>
    Private mailSent As Boolean = False
    ''' <summary>
    ''' Nothing until initialiserClientSMTP runs; each initialisation replaces it with a new client.
    ''' </summary>
    Private client As SmtpClient = Nothing
    ''' <summary>
    ''' Completion handler for an asynchronous send: UserState is expected to carry a string token
    ''' for the log line. A cancelled send with no error prints both the cancel line and "Message
    ''' sent.".
    ''' </summary>
    Private Sub SendCompletedCallback(sender As Object, e As AsyncCompletedEventArgs)

        ' Get the unique identifier for this asynchronous operation.
        Dim token As String = e.UserState

        If e.Cancelled Then
            Console.WriteLine("[{0}] Send canceled.", token)
        End If
        If e.Error IsNot Nothing Then
            Console.WriteLine("[{0}] {1}", token, e.Error.ToString())
        Else
            Console.WriteLine("Message sent.")
        End If
        mailSent = True
    End Sub
    ' Ecrit les données de "data" dans un fichier "fichier.tmp" puis le  compresse en fichier "fichierF32Fic.zip"
    Public Function CompressZLIB_FisiSV32_fichier(ByVal data() As Byte) As Byte()
        ' Both names are relative to the current directory and fixed, so each call overwrites the
        ' files of the previous one, and calls running at the same time would share them.
        exporterDataDansFichier(data, "fichier.tmp")
        Fisisv32.FISISV_ZLIB_Compresser_GZIP("fichier.tmp", "fichierF32Fic.zip")
        ' The compressed file is read back in full and closed before returning; fichier.tmp and
        ' the zip stay on disk.
        Dim fichierZip = New FileStream("fichierF32Fic.zip", FileMode.Open)
        Dim resu() As Byte = getBytesFromStream(fichierZip)
        fichierZip.Close()
        Return resu
    End Function

    ' compresse avec une compression zlib la "data"
    Public Function CompressZLIB_FisiSV32_data(ByVal data() As Byte) As Byte()
        ' An empty name means the gzip output carries no embedded file name.
        Return SMTPUtil.CompressZLIB_FisiSV32_data_nom(data, "")
    End Function

    ' décompresse des données compressées en zlib 
    Public Function DecompressZLIB_FisiSV32_data(ByVal data() As Byte) As Byte()
        ' The output buffer is sized from the size the library reports for the compressed input
        ' before decompressing into it.
        Dim len1 As Integer
        Dim data_c() As Byte

        ' ReDim takes an upper bound, so a decompressed size of 100 gives len1 = 101 and a
        ' 102-byte array, trimmed to the decompressed size before it is returned.
        len1 = Fisisv32.FISISV_ZLIB_Get_Taille_Decompressee_buffer_GZIP(data, data.Length) + 1
        ReDim data_c(len1)
        Dim tailleDecompressee As Integer = len1 - 1

        Dim res As Integer = Fisisv32.FISISV_ZLIB_Decompresser_buffer_GZIP(data_c, len1, data, data.Length)
        ' Keeps exactly tailleDecompressee bytes; a reported size of 0 gives len1 = 1,
        ' tailleDecompressee = 0 and ReDim Preserve to upper bound -1, an empty array.
        ReDim Preserve data_c(tailleDecompressee - 1)
        Return data_c
    End Function


    ' compresse avec une compression zlib la "data"
    Public Function CompressZLIB_FisiSV32_data_nom(ByVal data() As Byte, ByVal nom As String) As Byte()
        Dim len1 As Int32
        Dim data_c() As Byte

        ' Leaves room for output larger than the input: 1000 bytes give 1000 * 1.1 + 50 = 1150,
        ' and 10 bytes give 61; the Double result is rounded into the Int32.
        len1 = data.Length * 1.1 + 50
        ' ReDim takes an upper bound, so the buffer holds len1 + 1 bytes.
        ReDim data_c(len1)
        Fisisv32.FISISV_ZLIB_Compresser_buffer_GZIP_Name(data_c, len1, data, data.Length, nom)

        ' Keeps the first len1 bytes, with len1 as it stands after the compression call.
        ReDim Preserve data_c(len1 - 1)
        Return data_c
    End Function

    ' autre fonction de compression 
    Public Function Compress(ByVal data As Byte()) As Byte()
        Dim compressedData As Byte() = Nothing
        Try
            Using compressedStream = New MemoryStream()

                Using zipStream = New GZipStream(compressedStream, CompressionMode.Compress)
                    zipStream.Write(data, 0, data.Length)
                End Using
                ' ToArray is called only after the GZipStream is disposed, because disposing
                ' writes the gzip trailer; MemoryStream.ToArray still works once the stream is
                ' closed.
                compressedData = compressedStream.ToArray()
            End Using
        Catch ex As Exception

        End Try
        Return compressedData
    End Function

    ''' <summary>
    ''' Under Option Compare Text, "FSE/Z" and "FSE/zk" both give True, while "FSE" or an empty
    ''' string give False.
    ''' </summary>
    Private Function leFichierEstIlCompresse(ByVal typeFichier As String) As Boolean
        Dim fichierCompresse As Boolean
        If Right(typeFichier, 2) = "/Z" Or Right(typeFichier, 3) = "/ZK" Then
            fichierCompresse = True
        Else
            fichierCompresse = False
        End If
        Return fichierCompresse
    End Function

    '
    ' retrouver les informations d'appel d'une connexion  dans le fichier Fisisv32_ini ou tcec_ini
    '
    Public Sub retrieveConnectionIniInfos(ByRef pcode As String, ByRef iniFile As String, ByVal codeps As String, ByVal cleps As String)
        Dim lenval As Integer
        Dim destination, ids As String
        ids = ""

        If iprotocole = 1 Then ' rss.ini, en general le commun aux protocoles TTClassic + Multipart
            iniFile = "rss.ini"
        Else
            If iprotocole = 2 Then
                iniFile = fisisv32ini
            Else
                If iprotocole = 3 Then
                    ids = "WS_"
                    iniFile = fisisv32ini
                End If
            End If
        End If
        ' Section name: codeps "12345678" with cleps "9" gives "0123456789", or "WS_0123456789"
        ' under protocol 3.
        pcode = ids + "0" + codeps + cleps

        Dim strValue As String = New String(" ", 255)     'allouer espace de 255 car. 
        ' The return value is the count of characters copied, so Left strips the space padding of
        ' the buffer; the address read here only decides which section is kept.
        lenval = GetPrivateProfileString(pcode, "mailAddr", "", strValue, 255, iniFile)
        destination = Left(strValue, lenval)
        If destination.Length = 0 Then
            ' Recherche dans la section TouPraticien
            lenval = GetPrivateProfileString("ToutPraticien", "mailAddr", "", strValue, 255, iniFile)
            destination = Left(strValue, lenval)
            ' pcode switches to the shared ToutPraticien section only when that section has an
            ' address; when neither section has one, pcode stays as built above.
            If destination.Length > 0 Then
                pcode = "ToutPraticien"
            End If
        End If
    End Sub

#Region "smtp"
    '
    'Initialisation du client SMTP, plus rapide à l'usage  dans la boucle d'envoi
    '
    Public Sub initialiserClientSMTPDeFISISV32_Ini()
        ' With no card data the client is left as it was, possibly still Nothing.
        If situcps(situec).Fields Is Nothing Then
            Return
        End If
        Dim lenval As Integer
        Dim strValue As String = New String(" ", 256)     'allouer espace de 256 car. 
        Dim configId As String = ""
        Dim confFile As String = ""
        ' The section and file come from the current card's billing identifier and key, so the
        ' SMTP settings follow the card in situcps(situec).
        retrieveConnectionIniInfos(configId, confFile, situcps(situec).Fields(CPS_IDENT_FACTURATION), situcps(situec).Fields(CPS_CLE_IDENT_FACTURATION))
        lenval = GetPrivateProfileString(configId, "SmtpServer", "", strValue, 255, confFile)
        Dim infos_server = Left(strValue, lenval)
        ' The port defaults to 25 when the key is missing.
        Dim info_smtp_port = GetPrivateProfileint(configId, "Smtpport", 25, confFile)

        Dim identifiantSMTP As NetworkCredential
        identifiantSMTP = Nothing
        Dim info_smtp_auth = GetPrivateProfileint(configId, "Smtplogin", 0, confFile)
        ' Credentials are set only when Smtplogin is 1; otherwise the client keeps its default
        ' credential behaviour.
        If (info_smtp_auth = 1) Then
            lenval = GetPrivateProfileString(configId, "Smtpuser", "", strValue, 255, confFile)
            Dim smtpuser = Left(strValue, lenval)
            lenval = GetPrivateProfileString(configId, "Smtppassword", "", strValue, 255, confFile)
            Dim smtppassword = Left(strValue, lenval)
            ' Both values are stored Base64-encoded; the call runs in strict mode, so a value
            ' whose length is not a multiple of 4 shows a popup and becomes an empty string.
            smtpuser = Base64Decode(smtpuser)
            smtppassword = Base64Decode(smtppassword)
            identifiantSMTP = New NetworkCredential(smtpuser, smtppassword)
        End If

        ' This address becomes adresseExpediteur, the From of every message sent afterwards.
        lenval = GetPrivateProfileString(configId, "MailAddr", "", strValue, 255, confFile)
        Dim infos_mail = Left(strValue, lenval)


        Dim smtps As Integer = GetPrivateProfileint(configId, "enableSMTPSSL", 0, confFile)
        Dim smtpSSL As Boolean = truesiun(smtps)

        initialiserClientSMTP(infos_server, info_smtp_port, infos_mail, identifiantSMTP, smtpSSL)
    End Sub

    Public Sub initialiserClientSMTP(ByVal smtpServeur As String, ByVal smtpPort As Integer, ByVal adrExpediteur As String, ByVal identificationSMTP As System.Net.NetworkCredential, ByVal enableSSL As Boolean)

        If enableSSL Then
            ' The callback is process-wide for ServicePointManager-based connections and stays in
            ' place after a later call that passes False.
            ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)
        End If

        ' A new client replaces the previous one, so settings on the old client do not carry over.
        client = New SmtpClient(smtpServeur, smtpPort)
        adresseExpediteur = adrExpediteur

        ' EnableSsl follows enableSSL whether or not credentials are given.
        client.EnableSsl = enableSSL
        If identificationSMTP IsNot Nothing Then
            client.UseDefaultCredentials = False
            client.Credentials = identificationSMTP
        End If


    End Sub

    ''' <summary>
    ''' adresseOrigine and adresseExpediteur are module-level, like client.
    ''' </summary>
    Private adresseOrigine As String

    ''' <summary>
    ''' Set only by initialiserClientSMTP; envoyerSMTP stops with a log line while it is empty.
    ''' </summary>
    Private adresseExpediteur As String


    ''' <summary>
    ''' crl_facturation.crl in the application folder is used until its next update date; past
    ''' that date (or without the file) the list is fetched afresh from the directory and the file
    ''' replaced. If the directory returns nothing, the outdated file is used if there is one, else
    ''' Nothing is passed to the check.
    ''' </summary>
    Public Function IsCertificateInCrl(ByVal cert As X509Certificate2) As Boolean
        Dim crl_data() As Byte = Nothing

        Dim fichierCRL As FileStream = Nothing
        ' The cached file is parsed with BouncyCastle only to read NextUpdate; a list with no
        ' next-update date counts as never expiring through Date.MaxValue, and the comparison is
        ' made in UTC.
        If File.Exists(My.Application.Info.DirectoryPath + "\crl_facturation.crl") AndAlso If(New Org.BouncyCastle.X509.X509CrlParser().ReadCrl(File.ReadAllBytes(My.Application.Info.DirectoryPath + "\crl_facturation.crl"))?.NextUpdate, Date.MaxValue) > Date.UtcNow Then
            fichierCRL = File.Open(My.Application.Info.DirectoryPath + "\crl_facturation.crl", FileMode.Open)
            crl_data = getBytesFromStream(fichierCRL)
            fichierCRL.Close()
        Else
            ' Test mode, meaning encoursagrement = 1 or a test card, selects the test authority;
            ' getCertificate and getCertificate_1_40_11 use the same condition.
            If encoursagrement = 1 Or carte_de_test Then
                crl_data = CertificateUtil.getDataLDAP("cn=AC-FACTURATION-TEST,ou=AC-FACTURATION-TEST,ou=AC-SESAM-VITALE-TEST-2034,o=sesam-vitale,c=fr", "certificateRevocationList", "annuaire.sesam-vitale.fr")
            Else
                crl_data = CertificateUtil.getDataLDAP("cn=AC-FACTURATION,ou=AC-FACTURATION,ou=AC-SESAM-VITALE-2034,o=sesam-vitale,c=fr", "certificateRevocationList", "annuaire.sesam-vitale.fr")
            End If
            If crl_data IsNot Nothing Then
                ' A fresh download overwrites the cached file, so the next call reads it from disk
                ' until its next update date passes.
                exporterDataDansFichier(crl_data, My.Application.Info.DirectoryPath + "\crl_facturation.crl")
            ElseIf File.Exists(My.Application.Info.DirectoryPath + "\crl_facturation.crl") Then
                crl_data = File.ReadAllBytes(My.Application.Info.DirectoryPath + "\crl_facturation.crl")
            End If
        End If
        ' The revocation decision itself is made by CertificateUtil.IsCertificateInCrl from
        ' whatever bytes were gathered, possibly Nothing.
        Dim revoque As Boolean = CertificateUtil.IsCertificateInCrl(cert, crl_data)
        Return revoque
    End Function

    ' Retrieves certificate
    Public Function getCertificate(ByVal nomCertificat As String, ByVal certificatSesamVitale As Boolean) As X509Certificate2

        ' An empty name returns Nothing at once, so no store, ini or LDAP access takes place.
        If nomCertificat = "" Then

            Return Nothing
        Else

            Dim cert As X509Certificate2 = CertificateUtil.GetCertificateFromStore(StoreName.My, nomCertificat)
            Dim forcerRechargeCertif As Integer
            Dim forcerRechargeProchainCertif As Integer

            ' Both flags come from the general section of tcecini; forceRechargeCertificat forces
            ' a reload on every call while it stays 1.
            forcerRechargeCertif = GetPrivateProfileint("general", "forceRechargeCertificat", 0, tcecini)
            forcerRechargeProchainCertif = GetPrivateProfileint("general", "forceRechargeProchainCertificat", 0, tcecini)
            ' forceRechargeProchainCertificat is one-shot: it forces this reload and is reset to 0
            ' in the ini, so only the next call is affected.
            If forcerRechargeProchainCertif = 1 Then
                forcerRechargeCertif = 1
                WritePrivateProfileString("general", "forceRechargeProchainCertificat", "0", tcecini)
            End If
            ' A reload happens when the store has no certificate or a reload is forced; with a
            ' forced reload and certificatSesamVitale False, only a message is logged and the
            ' store certificate is still returned.
            If (cert Is Nothing Or forcerRechargeCertif = 1) Then
                If certificatSesamVitale Then
                    Dim dnCertificat As String = ""
                    ' The distinguished name is built from the requested name under the test or
                    ' production authority branch.
                    If encoursagrement = 1 Or carte_de_test Then
                        dnCertificat = "cn=" + nomCertificat + ",ou=AC-FACTURATION-TEST,ou=AC-SESAM-VITALE-TEST-2034,o=sesam-vitale,c=fr"
                    Else
                        dnCertificat = "cn=" + nomCertificat + ",ou=AC-FACTURATION,ou=AC-SESAM-VITALE-2034,o=sesam-vitale,c=fr"
                    End If
                    cert = getCertificateLDAP(dnCertificat)

                    If cert Is Nothing Then
                        Log("Certificat 'CN=" + nomCertificat + "' non trouvé, tentative de chargement sur le poste")
                        Console.WriteLine("Certificat 'CN=" + nomCertificat + "' non trouvé, tentative de chargement sur le poste")
                        ' The fallback file takes the part before "@": a name "abc@x" looks for
                        ' abc.cer in the application folder.
                        Dim nomCertificatSMTP_split As String() = nomCertificat.Split(New [Char]() {"@"c})
                        Dim nomCertificatSMTP_debut As String = nomCertificatSMTP_split(0)
                        cert = CertificateUtil.ImportFromPEM(My.Application.Info.DirectoryPath + "\" + nomCertificatSMTP_debut + ".cer")

                    End If
                    If (cert IsNot Nothing) Then
                        Dim erreur As Boolean = False
                        Try
                            CertificateUtil.PutCertificateToStore(cert, StoreLocation.CurrentUser)
                            ' erreur turns True only after the CurrentUser store accepts the
                            ' certificate, which skips the LocalMachine attempt.
                            erreur = True
                        Catch ex As Exception

                        End Try
                        If Not erreur Then
                            Try
                                ' If LocalMachine also fails, the certificate is exported to
                                ' <name>.pem before the exception propagates, so a copy is left on
                                ' disk for the caller.
                                CertificateUtil.PutCertificateToStore(cert, StoreLocation.LocalMachine)
                            Catch ex As Exception
                                ' export du PEM avant de lever l'exception
                                CertificateUtil.ExportToPEM(cert, My.Application.Info.DirectoryPath + "\" + nomCertificat + ".pem")
                                Throw ex
                            End Try
                        End If

                        ' A forced reload also refreshes the PEM copy in the application folder.
                        If forcerRechargeCertif = 1 Then
                            CertificateUtil.ExportToPEM(cert, My.Application.Info.DirectoryPath + "\" + nomCertificat + ".pem")
                        End If
                    End If
                Else
                    Dim msg As String = "Certificat Inconnu : " + nomCertificat + vbCrLf +
                    "Si vous Travaillez avec un OCT, veuillez voir avec cet OCT pour récupérer et installer le Certificat nécessaire"
                    Log(msg)
                    Console.WriteLine("Certificat Inconnu : " + nomCertificat + vbCrLf +
                    "Si vous Travaillez avec un OCT, veuillez voir avec cet OCT pour récupérer et installer le Certificat nécessaire")
                End If
            End If

            Return cert


        End If


    End Function

    Public Function getCertificateLDAP(ByVal chaineDeRechercheCertificat As String) As X509Certificate2

        Dim Certificate As X509Certificate2 = Nothing
        ' Reads the binary userCertificate attribute of the given distinguished name; no data
        ' returns Nothing, and bytes that do not form a certificate make the constructor throw.
        Dim cert_data() As Byte = CertificateUtil.getDataLDAP(chaineDeRechercheCertificat,
                "userCertificate;binary",
                "annuaire.sesam-vitale.fr")
        If cert_data IsNot Nothing Then
            Certificate = New X509Certificate2(cert_data)
        End If


        Return Certificate
    End Function
    Public Function ValidateServerCertificate(sender As Object, ByVal certificate As X509Certificate,
         ByVal chain As X509Chain, sslPolicyErrors As SslPolicyErrors) As Boolean

        ' The server certificate is accepted only when the platform reports no policy error at
        ' all.
        If (sslPolicyErrors = System.Net.Security.SslPolicyErrors.None) Then
            Return True
        End If

        ' A name mismatch or chain errors are only logged, with each failing chain status, before
        ' the certificate is rejected below.
        If (sslPolicyErrors And System.Net.Security.SslPolicyErrors.RemoteCertificateNameMismatch) <> 0 AndAlso certificate IsNot Nothing Then
            Log("RemoteCertificateNameMismatch " + certificate.GetName())
        End If
        If (sslPolicyErrors And System.Net.Security.SslPolicyErrors.RemoteCertificateChainErrors) <> 0 Then
            If chain IsNot Nothing AndAlso chain.ChainStatus IsNot Nothing Then
                For Each status In chain.ChainStatus
                    If status.Status <> X509ChainStatusFlags.NoError Then
                        Log("status.Status : " + CStr(status.Status))
                    End If
                Next
            End If
        End If

        ' In all other circumstance, the certificate is invalid,
        ' so the method returns false.
        Log("cas non accepté")
        Log(" sslPolicyErrors : " + CStr(sslPolicyErrors))

        Return False
    End Function


    'envoyerSMTP par rapport a appelSmtpStructure 
    Public Function envoyerSMTP(ByVal parametresSmtp As appelSmtpStructure, Optional ByVal allowRetry As Boolean = True, Optional ByVal afficherMessages As Boolean = True) As Boolean

        ' This popup is shown even when afficherMessages is False.
        If parametresSmtp.adresseDestinataire.Length = 0 Then
            teleservices_librairie.afficherPopUp("adresse destinataire vide", popupErreurType.erreur)

            Return False
        End If
        ' Unlike the recipient check, this failure is only logged.
        If adresseExpediteur.Length = 0 Then
            Log("adresse expediteur vide" + vbCrLf + "veuillez configurer la télétransmission pour pouvoir envoyer les traces")

            Return False
        End If


        Try

            Dim fichierEstCompresse As Boolean
            fichierEstCompresse = leFichierEstIlCompresse(parametresSmtp.typeFichier)



            Dim msg As MailMessage
            Dim fromAddress = New MailAddress(adresseExpediteur)
            Dim toAddress = New MailAddress(parametresSmtp.adresseDestinataire)

            ' MailAddress throws on a malformed address; the Catch below reports it like any
            ' transmission error.
            msg = New MailMessage(fromAddress, toAddress)

            Dim dataMail() As Byte

            ' The whole stream is read, so its length sets the message size.
            parametresSmtp.fluxATransmettre.Position = 0
            dataMail = getBytesFromStream(parametresSmtp.fluxATransmettre)

            Dim dataCryptees() As Byte = dataMail
            Dim memCryptees As MemoryStream
            ' Compression comes before encryption because encrypted output barely compresses; the
            ' compressed bytes are also written to fichierF32_data.zip in the current directory on
            ' each send.
            If fichierEstCompresse Then

                dataCryptees = SMTPUtil.CompressZLIB_FisiSV32_data_nom(dataCryptees, parametresSmtp.nomDuFichierCompresse)
                exporterDataDansFichier(dataCryptees, "fichierF32_data.zip")
            End If
            ' Everything from loading the certificate to encrypting with it happens once per
            ' message.
            If Not (parametresSmtp.nomCertificat = "") Then
                '   prendre le certificat et chiffrer le message une fois uniquement
                Dim certificateSMTP As X509Certificate2 = Nothing
                If parametresSmtp.certificatPEM_local Then
                    certificateSMTP = CertificateUtil.ImportFromPEM(parametresSmtp.nomCertificat)

                Else
                    certificateSMTP = getCertificate(parametresSmtp.nomCertificat, parametresSmtp.certificatSesamVitale)
                End If
                If certificateSMTP Is Nothing Then
                    teleservices_librairie.afficherPopUp("Certificat de Cryptage des Fichiers à Envoyer Introuvable", popupErreurType.erreur)
                    Return False
                End If

                ' Revocation is checked before expiry; each failure shows its own popup and stops
                ' the send.
                If IsCertificateInCrl(certificateSMTP) Then

                    teleservices_librairie.afficherPopUp("Le Certificat de Cryptage des Fichiers a été révoqué", popupErreurType.erreur)
                    Return False
                End If

                ' Whole days left until NotAfter: a certificate that expired two days ago gives -2
                ' and is refused.
                Dim dureeEnJoursDeValiditeRestante As Integer = DateDiff(DateInterval.Day, DateTime.Now, certificateSMTP.NotAfter)
                If dureeEnJoursDeValiditeRestante < 0 Then
                    teleservices_librairie.afficherPopUp("Les certificats de chiffrement utilisés sont périmés et doivent être mis à jour (date limite : " + certificateSMTP.NotAfter.ToString("dd/MM/yyyy") + ")" + vbCrLf + "Veuillez contacter votre éditeur ou votre distributeur", popupErreurType.erreur)
                    Return False
                End If
                Dim dir As String = My.Application.Info.DirectoryPath
                ' Certificat.pem in the application folder is overwritten on each send and is the
                ' file the encryption reads.
                CertificateUtil.ExportToPEM(certificateSMTP, dir + "\" + "Certificat.pem")
                ' cryptage des données avec le certificat chargé au démarrage de la transmission ( générique ou pas ) 
                dataCryptees = CryptoUtil.encryptDataOpenSSL(dataCryptees, dir + "\" + "Certificat.pem")
            Else
                Log("Nom certificat Vide !!")
            End If


            ' A failed encryption stops the send without a popup.
            If dataCryptees Is Nothing Then
                msg.Dispose()
                Return False
            End If

            memCryptees = New MemoryStream(dataCryptees)

            If System.IO.Path.GetExtension(parametresSmtp.nomFichierJoint) = ".rtf" Then
                Dim oPiecesJointesMessage As Attachment
                oPiecesJointesMessage = New Attachment(memCryptees, parametresSmtp.nomFichierJoint)
                msg.Attachments.Add(oPiecesJointesMessage)
            Else
                Dim oPiecesJointesMessage As AlternateView
                ' For non-RTF files the payload becomes an alternate view of the message body with
                ' the Application/EDI-consent type, not a separate attachment.
                oPiecesJointesMessage = New AlternateView(memCryptees, "Application/EDI-consent; name=" + parametresSmtp.nomFichierJoint)
                msg.AlternateViews.Add(oPiecesJointesMessage)
            End If

            msg.Subject = parametresSmtp.sujetMessage
            If parametresSmtp.bodyMessage.Length > 0 Then
                msg.Body = parametresSmtp.bodyMessage
            End If
            msg.Headers.Add("Mime-Version", "1.0")
            If parametresSmtp.typeFichier.Length > 0 Then
                msg.Headers.Add("Content-Description", parametresSmtp.typeFichier)
            End If


            ' Synchronous send: it blocks until done, and any failure goes to the Catch below.
            client.Send(msg)
            msg.Dispose()
            memCryptees.Close()

            Return True
        Catch ex As Exception


            ' String.Contains is ordinal, so the text must match exactly; the retry passes
            ' allowRetry False, which caps it at one retry, and afficherMessages falls back to its
            ' default True.
            If (ex.Message.Contains("new connection required") And allowRetry) Then
                ' nonfatalerror
                initialiserClientSMTP(client.Host, client.Port, adresseExpediteur, client.Credentials, client.EnableSsl)
                Return envoyerSMTP(parametresSmtp, False)
            End If


            ' The report includes the inner exception message when there is one, plus the stack
            ' trace; it is always logged, and shown in a popup only when afficherMessages is True.
            Dim msg As String
            If (ex.InnerException Is Nothing) Then

                msg = "exception dans la transmission vers " +
                    parametresSmtp.adresseDestinataire +
                    " : " + ex.Message + vbCrLf +
                    ex.StackTrace
            Else
                msg = "exception dans la transmission vers " +
                    parametresSmtp.adresseDestinataire +
                    " : " + ex.Message + " " +
                    ex.InnerException.Message + vbCrLf +
                    ex.StackTrace
            End If
            Log(msg)
            If (afficherMessages) Then

                teleservices_librairie.afficherPopUp(msg, popupErreurType.erreur)
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the recipient certificate name for an invoice type: "" or "1" selects AMO, and any
    ''' other value selects AMC. Test mode reads FORCAGE_DEBUG and production reads FORCAGE_CERT in
    ''' tcecini.
    ''' </summary>
    Public Function getCertificate_1_40_11(ByVal env_type_facture As String, ByRef forcageCertificat As Boolean) As String
        Dim lenval As Integer
        Dim strValue As String
        Dim strAMO As String
        Dim strAMC As String

        ' A non-empty trimmed override sets forcageCertificat True; otherwise the built-in name is
        ' returned and forcageCertificat is left as the caller set it, never reset to False.
        If encoursagrement = 1 Or carte_de_test Then
            strValue = Space(255)
            lenval = GetPrivateProfileString("FORCAGE_DEBUG", "certificatAMO", "", strValue, 255, tcecini)
            If lenval > 0 Then
                strValue = Left(strValue, lenval)
                ' Trimming runs after Left, so a value of only spaces counts as no override:
                ' env_type_facture "2" with certificatAMC " X " returns "X".
                strAMO = Trim(strValue)
            Else
                strAMO = ""
            End If
            strValue = Space(255)
            lenval = GetPrivateProfileString("FORCAGE_DEBUG", "certificatAMC", "", strValue, 255, tcecini)
            If lenval > 0 Then
                strValue = Left(strValue, lenval)
                strAMC = Trim(strValue)
            Else
                strAMC = ""
            End If
            If env_type_facture.Length = 0 Then
                ' ON ne precise rien. C'est la facture AMO qui est alors envoyee
                ' on vérifie la présence éventuelle du forcage CFE pour la facture AMO
                If strAMO.Length > 0 Then
                    forcageCertificat = True
                    Return strAMO
                Else
                    Return "amo_pj.vn@debug.rss.fr"
                End If
            ElseIf env_type_facture = "1" Then
                ' Facture AMO
                If strAMO.Length > 0 Then
                    forcageCertificat = True
                    Return strAMO
                Else
                    Return "amo_pj.vn@debug.rss.fr"
                End If
            Else
                ' Facture AMC
                ' on vérifie la présence éventuelle du forcage CFE pour la facture AMO
                If strAMC.Length > 0 Then
                    forcageCertificat = True
                    Return strAMC
                Else
                    Return "amc_pj.vn@debug.rss.fr"
                End If
            End If
        Else
            Dim strAMO_R As String
            Dim strAMC_R As String
            strValue = Space(255)
            lenval = GetPrivateProfileString("FORCAGE_CERT", "certificatAMO", "", strValue, 255, tcecini)
            If lenval > 0 Then
                strValue = Left(strValue, lenval)
                strAMO_R = Trim(strValue)
            Else
                strAMO_R = ""
            End If
            strValue = Space(255)
            lenval = GetPrivateProfileString("FORCAGE_CERT", "certificatAMC", "", strValue, 255, tcecini)
            If lenval > 0 Then
                strValue = Left(strValue, lenval)
                strAMC_R = Trim(strValue)
            Else
                strAMC_R = ""
            End If
            If env_type_facture.Length = 0 Then
                ' ON ne precise rien. C'est la facture AMO qui est alors envoyee
                ' on vérifie la présence éventuelle du forcage CFE pour la facture AMO

                If strAMO_R.Length > 0 Then
                    forcageCertificat = True
                    Return strAMO_R
                Else
                    Return "amo_pj.reel@reel.rss.fr"

                End If
            ElseIf env_type_facture = "1" Then
                ' Facture AMO
                If strAMO_R.Length > 0 Then
                    forcageCertificat = True
                    Return strAMO_R
                Else
                    Return "amo_pj.reel@reel.rss.fr"
                End If
            Else
                ' Facture AMC
                ' on vérifie la présence éventuelle du forcage CFE pour la facture AMO
                If strAMC_R.Length > 0 Then
                    forcageCertificat = True
                    Return strAMC_R
                Else
                    Return "amc_pj.reel@reel.rss.fr"
                End If
            End If

        End If

    End Function
#End Region
    Public Function Base64Decode(ByVal base64String As String, Optional ByVal ignorerLesErreurs As Boolean = False) As String
        ' Hand-written decoder: each 4-character block becomes a 24-bit number, written as 6 hex
        ' digits and split into 3 characters.
        Const BASE64_LIST As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"
        Dim e_string As String = ""
        Base64Decode = ""
        Try
            'Suppression  d'un éventuel retour à la ligne et éventuel espace au cas où
            base64String = Replace(base64String, vbCrLf, "")
            base64String = Replace(base64String, vbTab, "")
            base64String = Replace(base64String, " ", "")
            Dim lenBas64 As Double = Len(base64String)
            Dim posBloc As Double
            ' In strict mode a length that is not a multiple of 4 shows a popup and returns ""
            ' before any decoding.
            If lenBas64 Mod 4 <> 0 And Not ignorerLesErreurs Then
                teleservices_librairie.afficherPopUp("Erreur 1, Base64Decode", popupErreurType.erreur)
                Return ""
            End If
            For posBloc = 1 To lenBas64 Step 4
                Dim toDecode As Integer = 3
                Dim decoded As Object = 0
                For pos As Integer = 0 To 3
                    Dim curChar As String = Mid(base64String, posBloc + pos, 1)
                    Dim decVal As Object
                    If curChar = "=" Then
                        ' Each "=" drops one output character from the block: "QQ==" gives
                        ' ((16*64+16)*64+0)*64+0 = 0x410000, kept as 1 character, "A".
                        toDecode = toDecode - 1
                        decVal = 0
                    Else
                        ' vbBinaryCompare overrides Option Compare Text, so "a" and "A" keep their
                        ' distinct values.
                        decVal = InStr(1, BASE64_LIST, curChar, vbBinaryCompare) - 1
                    End If
                    If decVal = -1 Then
                        ' The raised error lands in the Catch, which returns "" or, with
                        ' ignorerLesErreurs, the text decoded before the bad block.
                        Err.Raise(2, "Base64Decode", "Bad character In Base64 string.")
                        Exit Function
                    End If
                    decoded = 64 * decoded + decVal
                Next
                decoded = Hex(decoded)
                ' Left-pads to 6 hex digits so that small values such as 0x00FF41 still give three
                ' byte pairs.
                decoded = New String("0", 6 - Len(decoded)) & decoded

                ' Characters are built with Chr, so values from 128 to 255 go through the system
                ' code page rather than mapping straight to a byte.
                Dim decoded3 As String = Chr(CByte("&H" & Mid(decoded, 1, 2))) & Chr(CByte("&H" & Mid(decoded, 3, 2))) & Chr(CByte("&H" & Mid(decoded, 5, 2)))

                e_string = e_string & Left(decoded3, toDecode)
            Next posBloc
            Base64Decode = e_string
        Catch ex As Exception
            ' With ignorerLesErreurs, the characters decoded from the blocks before the failure
            ' are returned.
            If (ignorerLesErreurs) Then
                'dans les cas d'erreurs les plus habituels, 
                ' renvoyer les deux derniers octets tronqués c'est souvent ce que l'on veut
                Return e_string
            End If
            Base64Decode = ""
        End Try

    End Function
    ' get error code webservices mssante
    Public Structure WSADATA
        ''' <summary>
        ''' The two fixed-length string fields take their lengths from WSA_DescriptionSize and
        ''' WSA_SysStatusSize below.
        ''' </summary>
        Public wVersion As Int32

        Public wHighVersion As Int32

        <VBFixedString(WSA_DescriptionSize)> Public szDescription As String

        <VBFixedString(WSA_SysStatusSize)> Public szSystemStatus As String

        Public iMaxSockets As Int32

        Public iMaxUdpDg As Int32

        Public lpVendorInfo As Int64

    End Structure
    ''' <summary>
    ''' Fixed length of szDescription, in characters.
    ''' </summary>
    Private Const WSA_DescriptionSize As Int32 = 256

    ''' <summary>
    ''' Fixed length of szSystemStatus, in characters.
    ''' </summary>
    Private Const WSA_SysStatusSize As Int32 = 256

    ''' <summary>
    ''' Winsock start-up, filling data with the library's description; every successful WSAStartup
    ''' needs a matching WSACleanup.
    ''' </summary>
    Public Declare Function WSAStartup Lib "Ws2_32.dll" (ByVal wVersionRequested As Int64, ByRef data As WSADATA) As Int64

    Public Declare Function WSACleanup Lib "Ws2_32.dll" () As Int64


End Module
