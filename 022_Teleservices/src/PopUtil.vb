' Opens a mail-reading session through the OpenPop client set up for IMAP, counts inbox messages,
' and looks up server settings for an address from an autoconfig XML document.
' initialiserClientIMAP must run before the counting methods, because they use the popClient
' field, which is Nothing until then and again after disposeClient. getAutoconfigInfosFromMail is
' shared and does not use that field. Option Compare Text makes the = string tests here, such as
' the element names, case-insensitive.
Option Compare Text

Imports System.IO
Imports DMPLibrary
Imports OpenPop.MIME
Imports OpenPop.Pop3
Imports OpenPop.Pop3.Exceptions

Public Class PopUtil
    Public popClient As OpenPop.Pop3.Pop3Client = Nothing

    ''' <summary>
    ''' Setting the field back to Nothing means a second call does nothing, and a later
    ''' initialiserClientIMAP starts with a new client.
    ''' </summary>
    Sub disposeClient()
        If popClient IsNot Nothing Then
            popClient.Dispose()
            popClient = Nothing
        End If
    End Sub

    Sub initialiserClientIMAP(popServeur As String, port As Integer, useSsl As Boolean, username As String, password As String, authMethod As AuthenticationMethod)
        ' Builds the client and gives it an Imap object whose certificate collection holds
        ' accesMSSante.authCertificate. It logs that object in, and only then connects popClient
        ' with 60000 timeouts and SMTPUtil.ValidateServerCertificate as the certificate callback.
        popClient = New OpenPop.Pop3.Pop3Client
        popClient.estIMAP = True
        popClient.imapClient = New Joshi.Utils.Imap.Imap()
        popClient.imapClient.certificats = New Security.Cryptography.X509Certificates.X509Certificate2Collection()
        popClient.imapClient.certificats.Add(accesMSSante.authCertificate)
        ' Convert.ToUInt16 throws OverflowException for a port outside 0 to 65535.
        popClient.imapClient.Login(popServeur, Convert.ToUInt16(port), username, password, False)
        popClient.Connect(popServeur, port, useSsl, 60000, 60000, AddressOf SMTPUtil.ValidateServerCertificate)

    End Sub


    Public Function pop_recevoir() As Integer
        Return popClient.GetMessageCount()
    End Function

    ''' <summary>
    ''' Lists the folders and opens INBOX read-only with EXAMINE, then returns the count from
    ''' pop_recevoir.
    ''' </summary>
    Public Function imap_recevoir() As Integer
        popClient.imapClient.ListFolders()
        popClient.imapClient.ExamineFolder("INBOX")
        Return pop_recevoir()
    End Function


    Public Structure autoConfigInfos
        Dim in_hostname As String
        Dim in_port As Integer
        Dim in_auth As String
        Dim out_hostname As String
        Dim out_port As Integer
        Dim out_auth As String
    End Structure


    Public Shared Function getAutoconfigInfosFromMail(emailSender As String, psc As Boolean) As autoConfigInfos
        Dim infos As autoConfigInfos
        infos = Nothing
        Dim url As String = ""

        ' If emailSender has no "@", elems(1) throws here, before the Try, so the caller gets that
        ' exception instead of the message box.
        Dim elems As String() = emailSender.Split("@"c)

        infos.in_port = 993
        infos.in_hostname = "imap." + elems(1)
        infos.in_auth = "imap"
        infos.out_auth = ""

        url = "https://autoconfig." + elems(1) + "/mail/config-v1.1.xml"

        ' This sets the protocol for the whole process, not only for this request.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        Try
            Dim wr As System.Net.HttpWebRequest
            If True Then
                url = ServiceCommon.adresseService("https://autoconfig.medecin.mssante.fr/mail/config-v1.1.xml") + "?emailaddress=" + emailSender
                wr = System.Net.WebRequest.Create(url)
            End If
            ' GET
            wr.ClientCertificates.Add(accesMSSante.authCertificate)
            Dim response As System.Net.HttpWebResponse = wr.GetResponse()
            Dim receiveStream As IO.Stream = response.GetResponseStream()
            Dim readStream As New IO.StreamReader(receiveStream)
            Dim source As String = readStream.ReadToEnd()
            readStream.Close()
            response.Close()
            Dim doc As System.Xml.XmlDocument = New System.Xml.XmlDocument
            doc.LoadXml(source)

            ' Reads hostname, port and authentication from incomingServer and outgoingServer
            ' children and skips comment nodes. CInt throws on a non-numeric port, which sends
            ' control to the Catch.
            For Each elem As System.Xml.XmlNode In doc.DocumentElement

                For Each child As System.Xml.XmlNode In elem.ChildNodes
                    If child.NodeType <> Xml.XmlNodeType.Comment Then
                        If child.Name = "incomingServer" Then
                            ' The test uses auth read from earlier entries. With psc True, the
                            ' first OAUTH2 entry wins and later ones are skipped. With psc False,
                            ' each entry overwrites the last, so OAUTH2 followed by a password
                            ' entry ends with the password one.
                            If psc And infos.in_auth.ToUpper = "OAUTH2" Then
                            Else
                                For Each subchild As System.Xml.XmlNode In child.ChildNodes
                                    If subchild.Name = "hostname" Then
                                        infos.in_hostname = subchild.InnerText
                                    ElseIf subchild.Name = "port" Then
                                        infos.in_port = CInt(subchild.InnerText())
                                    ElseIf subchild.Name = "authentication" Then
                                        infos.in_auth = subchild.InnerText()
                                    End If
                                Next
                            End If
                        ElseIf child.Name = "outgoingServer" Then
                            ' Same rule as for incomingServer, starting from an empty out_auth.
                            If Not (psc And infos.out_auth.ToUpper = "OAUTH2") Then
                                For Each subchild As System.Xml.XmlNode In child.ChildNodes
                                    If subchild.Name = "hostname" Then
                                        infos.out_hostname = subchild.InnerText
                                    ElseIf subchild.Name = "port" Then
                                        infos.out_port = CInt(subchild.InnerText())
                                    ElseIf subchild.Name = "authentication" Then
                                        infos.out_auth = subchild.InnerText()
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            ' The error is only shown: infos is still returned with the defaults plus whatever was
            ' parsed before the failure.
            MsgBox("Erreur autoconfig2 : " + url + vbCrLf + ex.Message)
        End Try

        Return infos
    End Function

End Class
