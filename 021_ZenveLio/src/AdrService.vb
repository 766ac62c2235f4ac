' Runs one rights-acquisition (ADR) exchange with a SOAP web service, driven entirely by the
' public module fields that the caller fills before calling ADR_Service. ADR_Service_Private first
' looks in a per-day disk cache keyed on the insured's identity and reference date. Only on a
' miss, or when forcerAppelDuService is set, does it build the LPS and BAM context headers and the
' request body from those same fields and call the service. The result or an error document goes
' to TLSI\ADRResponse.xml, and each step is logged to FisiADR.log. ADR_Service raises adr_exit
' whatever the outcome.
Option Compare Text
Imports ZenveLio.ServiceADR.ADRServicePortTypeClient
#Region "Imports nécessaires à la communication"
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.ServiceModel.Channels
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Xml
Imports System.Xml.Serialization
#End Region

Namespace ZenveLio
Module AdrService
    ''' <summary>
    ''' Passed to common_service_initialization together with the card results.
    ''' </summary>
    Public useVitale As Boolean
    ''' <summary>
    ''' When True, service and connection failures are written as an errors/error XML into
    ''' ADRResponse.xml.
    ''' </summary>
    Public directCall As Boolean
    Public compteur As Integer
    ''' <summary>
    ''' numserie is left-padded with zeros to 12 characters before being passed on, e.g. "12345"
    ''' becomes "000000012345"; PadLeft never shortens a longer value.
    ''' </summary>
    Public nature, numserie As String
    Public NIR_Assure As String
    Public cle_NIR_Assure As String
    Public code_Regime As String
    Public code_Caisse As String
    Public code_Centre As String
    Public nom_Usuel As String
    Public nom_Famille As String
    Public prenom_Beneficiaire As String
    Public NIR_Beneficiaire As String
    Public cle_NIR_Beneficiaire As String
    ''' <summary>
    ''' Read as YYYYMMDD by getDateText_YYYY_MM_DD_FromXMLDate, and also used raw as part of the
    ''' cache file name.
    ''' </summary>
    Public date_Naissance As String
    Public rang As String
    Public nom_Patronymique As String
    Public prenom_Usuel As String
    Public identifiant_Type As String
    Public code_specialite As String
    Public cle_Identifiant_Type As String
    Public type_Carte As String
    Public type_Id_National As String
    Public id_National As String
    Public cle_Id_National As String
    Dim commandlineargs() As String
    ''' <summary>
    ''' True skips the cached-response lookup and always calls the service.
    ''' </summary>
    Public forcerAppelDuService As Boolean = False
    ''' <summary>
    ''' Read day-first, with day at characters 1-2, month at 4-5 and year at 7-10.
    ''' </summary>
    Public dateReference As String
    ''' <summary>
    ''' Expected as YYYYMMDD; an empty value means the certification date is left out of the BAM.
    ''' </summary>
    Public date_Certification_NIR As String = ""
    Public versiontc As String = ""
    ''' <summary>
    ''' Displayed in a message box at the end of ADR_Service_Private, and only when that method
    ''' reaches its last line.
    ''' </summary>
    Dim messagecompletude As String = ""
    ''' <summary>
    ''' Written as an 8-digit number in the request start log line.
    ''' </summary>
    Dim noreq As Long = 0
    Dim messageErreur As String = ""
    Dim messagelog As String = ""
    ''' <summary>
    ''' Copied into LPS.Instance and echoed in fault log lines.
    ''' </summary>
    Public numeroDInstanceLps As String = ""
    Dim loadingForm As Boolean = True

    ''' <summary>
    ''' Each call returns a new "uuid:"-prefixed GUID, so every request carries its own message ID.
    ''' </summary>
    Public Function createMessageID() As Teleservices.AttributedURIType
        Dim adressage As New Teleservices.AttributedURIType
        adressage.Value = "uuid:" + System.Guid.NewGuid().ToString()
        Return adressage
    End Function
    ''' <summary>
    ''' Emetteur comes from the caller, while Temps comes from the assertion factory's UTC
    ''' generation time. Id is a new GUID on every call and is the message id written to the log
    ''' when a fault occurs.
    ''' </summary>
    Public Function createContexteLPS(Emetteur As String, Nom As String, IDAM As String, Version As String) As Teleservices.ContexteLPS
        Dim contexteLogiciel As New Teleservices.ContexteLPS
        contexteLogiciel.Emetteur = Emetteur
        Dim date1 As DateTime = TLSi_AssertionLibrary.AssertionFactory.tempsGenerationAdrUTC
        date1 = Date.ParseExact(date1.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)
        contexteLogiciel.Temps = date1.ToUniversalTime
        contexteLogiciel.Id = System.Guid.NewGuid().ToString()
        contexteLogiciel.Version = "01_00"
        contexteLogiciel.Nature = "CTXLPS"
        contexteLogiciel.LPS = New Teleservices.LOGICIEL()
        contexteLogiciel.LPS.IDAM = New Teleservices.IdentiteStringRef()
        contexteLogiciel.LPS.IDAM.R = "4"
        contexteLogiciel.LPS.IDAM.Value = IDAM
        contexteLogiciel.LPS.Version = Version
        contexteLogiciel.LPS.Nom = Nom
        contexteLogiciel.LPS.Instance = numeroDInstanceLps
        Return contexteLogiciel
    End Function
    ''' <summary>
    ''' Builds the coverage context from the module fields. The caller supplies only the emitter
    ''' identifier.
    ''' </summary>
    Public Function Create_Bam(cps_id As String) As Teleservices.ContexteBAM
        Dim CTX As New Teleservices.ContexteBAM
        CTX.Version = "01_02"
        CTX.Id = System.Guid.NewGuid().ToString()
        CTX.Temps = TLSi_AssertionLibrary.AssertionFactory.tempsGenerationAdr
        CTX.Emetteur = cps_id
        CTX.COUVERTURE = New Teleservices.Couverture()
        CTX.COUVERTURE.GrandRegime = code_Regime
        ' Organisme is set only when code_Caisse is numeric and its integer value is above zero,
        ' so "000" is left out while "12" is kept as the string "12". Conversion errors, such as a
        ' value beyond Int32 range, are swallowed and the field stays unset.
        Try
            If Not code_Caisse Is Nothing Then
                If code_Caisse.Length > 0 And IsNumeric(code_Caisse) Then
                    If Convert.ToInt32(code_Caisse) > 0 Then
                        CTX.COUVERTURE.Organisme = code_Caisse
                    End If
                End If
            End If
        Catch
        End Try
        ' Same rule as the caisse code, applied to CodeCentre.
        Try
            If Not code_Centre Is Nothing Then
                If code_Centre.Length > 0 And IsNumeric(code_Centre) Then
                    If Convert.ToInt32(code_Centre) > 0 Then
                        CTX.COUVERTURE.CodeCentre = code_Centre
                    End If
                End If
            End If
        Catch
        End Try
        CTX.COUVERTURE.ASSURE = New Teleservices.Assure()
        CTX.COUVERTURE.ASSURE.Id = New Teleservices.NIR()
        CTX.COUVERTURE.ASSURE.Id.Num = NIR_Assure
        CTX.COUVERTURE.ASSURE.Id.Cle = cle_NIR_Assure
        CTX.COUVERTURE.BENEFICIAIRE = New Teleservices.Beneficiaire()
        CTX.COUVERTURE.BENEFICIAIRE.DateNai = getDateText_YYYY_MM_DD_FromXMLDate(date_Naissance)
        CTX.COUVERTURE.BENEFICIAIRE.Rang = rang
        ' The NIR block is added only for a non-empty beneficiary NIR. In VB, Nothing compares
        ' equal to "", so Nothing is skipped too.
        If NIR_Beneficiaire <> "" Then
            CTX.COUVERTURE.BENEFICIAIRE.Nir = New Teleservices.NIRCertifie
            CTX.COUVERTURE.BENEFICIAIRE.Nir.Num = NIR_Beneficiaire
            CTX.COUVERTURE.BENEFICIAIRE.Nir.Cle = cle_NIR_Beneficiaire
            ' Turning Nothing into "" lets the Length test below run without throwing.
            If date_Certification_NIR = Nothing Then
                date_Certification_NIR = ""
            End If
            ' The XML serializer writes DateCertification only when DateCertificationSpecified is
            ' True.
            If date_Certification_NIR.Length = 0 Then
                CTX.COUVERTURE.BENEFICIAIRE.Nir.DateCertificationSpecified = False
            Else
                ' YYYYMMDD is rearranged to YYYY-MM-DD: characters 1-4, then 5-6, then 7-8.
                CTX.COUVERTURE.BENEFICIAIRE.Nir.DateCertification =
                     Mid(date_Certification_NIR, 1, 4) + "-" + Mid(date_Certification_NIR, 5, 2) + "-" + Mid(date_Certification_NIR, 7, 2)
                CTX.COUVERTURE.BENEFICIAIRE.Nir.DateCertificationSpecified = True
            End If
        End If
        Return CTX
    End Function

    ''' <summary>
    ''' Builds the request body from the same fields as Create_Bam, so both headers describe the
    ''' same beneficiary. The beneficiary NIR is optional here as well.
    ''' </summary>
    Public Function Create_Adr_Request() As ServiceADR.Requete_SE_REQ_ADR
        Dim RQ = New ServiceADR.Requete_SE_REQ_ADR
        RQ.DatedeReference = getDateText_YYYY_MM_DD_From_DD_MM_YYYY(dateReference)
        RQ.BeneficiaireDeSoins = New ServiceADR.BeneficiaireDeSoins_SE_REQ_ADR
        RQ.BeneficiaireDeSoins.DatedeNaissance = getDateText_YYYY_MM_DD_FromXMLDate(date_Naissance)
        RQ.BeneficiaireDeSoins.SituationAdministrativeAMO = New ServiceADR.SituationAdministrativeAMO_SE_REQ_ADR
        RQ.BeneficiaireDeSoins.SituationAdministrativeAMO.RangdeNaissance = rang
        If NIR_Beneficiaire <> "" Then
            RQ.BeneficiaireDeSoins.NIRcertifie = New ServiceADR.Matricule_SE_REQ_ADR
            RQ.BeneficiaireDeSoins.NIRcertifie.Num = NIR_Beneficiaire
            RQ.BeneficiaireDeSoins.NIRcertifie.Cle = cle_NIR_Beneficiaire
        End If
        RQ.BeneficiaireDeSoins.Assure = New ServiceADR.Assure_SE_REQ_ADR
        RQ.BeneficiaireDeSoins.Assure.NIRassure = New ServiceADR.Matricule_SE_REQ_ADR
        RQ.BeneficiaireDeSoins.Assure.NIRassure.Num = NIR_Assure
        RQ.BeneficiaireDeSoins.Assure.NIRassure.Cle = cle_NIR_Assure
        Return RQ
    End Function
    ''' <summary>
    ''' Takes characters 7-10, then 4-5, then 1-2, ignoring whatever separators sit at positions 3
    ''' and 6. Mid returns shorter or empty pieces on short input instead of throwing, so an empty
    ''' string yields "--".
    ''' </summary>
    Public Function getDateText_YYYY_MM_DD_From_DD_MM_YYYY(xmlDate As String) As String
        Return Mid(xmlDate, 7, 4) + "-" + Mid(xmlDate, 4, 2) + "-" + Mid(xmlDate, 1, 2)
    End Function
    ''' <summary>
    ''' Splits a compact YYYYMMDD string into YYYY-MM-DD. Like the function above, it does not
    ''' validate its input.
    ''' </summary>
    Public Function getDateText_YYYY_MM_DD_FromXMLDate(xmlDate As String) As String
        Return Mid(xmlDate, 1, 4) + "-" + Mid(xmlDate, 5, 2) + "-" + Mid(xmlDate, 7, 2)
    End Function
    Public Event adr_exit()
    ''' <summary>
    ''' Any exception that escapes the private method is logged with its inner message and stack
    ''' trace. adr_exit is then raised either way, so listeners are notified on both success and
    ''' failure.
    ''' </summary>
    Public Sub ADR_Service(args As String)
        Try
            ADR_Service_Private()
        Catch ex As Exception
            Dim message As String
            If ex.InnerException Is Nothing Then
                message = "exception dans appeler ADR : " & ex.Message & " " & ex.StackTrace
            Else
                message = "exception dans appeler ADR  : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
            End If
            Log(message)
        End Try
        RaiseEvent adr_exit()
    End Sub
    ''' <summary>
    ''' Flow: purge old cache files, try today's cached answer, then initialise the endpoint, build
    ''' headers, call the service, and store the answer. Each failure path logs and returns.
    ''' </summary>
    Private Sub ADR_Service_Private()
        Dim ADRServiceClient As ServiceADR.ADRServicePortTypeClient = Nothing
        Try
            ' The cache folder sits next to the executable and is created on first use.
            Dim ch_xml As String = My.Application.Info.DirectoryPath + "\TLSI\Reponses_ADR\"
            If Not Directory.Exists(ch_xml) Then
                System.IO.Directory.CreateDirectory(ch_xml)
            End If
            Dim infoRepertoire As New System.IO.DirectoryInfo(ch_xml)
            Dim fichiers As System.IO.FileInfo() = infoRepertoire.GetFiles()
            ' Files written before today's midnight are deleted, so the cache only ever holds
            ' answers written today.
            For Each fichier As System.IO.FileInfo In fichiers
                If fichier.LastWriteTime.CompareTo(DateTime.Today) < 0 Then
                    fichier.Delete()
                End If
            Next
            ' dateReference is converted to a yyyy-MM-dd string, implicitly converted to a Date,
            ' and then reformatted as yyyyMMdd with zero padding; month 3 and day 5 give "0305" at
            ' the end.
            Dim DateProchainScan As Date = getDateText_YYYY_MM_DD_From_DD_MM_YYYY(dateReference)
            Dim sDateProchainScan As String = Format(Year(DateProchainScan), "0000") + Format(Month(DateProchainScan), "00") + Format(DateProchainScan.Day, "00")
            ' Identical NIR, key, birth date, rank and reference date map to the same file. This
            ' is how a repeat request on the same day finds the earlier answer.
            Dim keyReponseADR As String = NIR_Assure + cle_NIR_Assure + date_Naissance + rang + sDateProchainScan
            Dim reponseADR As New XmlDocument
            Dim fichierReponseADR As String = ch_xml + keyReponseADR + ".xml"

            ' The response date is looked up first without a namespace and then in
            ' urn:ir:se_info_adr. If it is today or later (DateDiff >= 0), the cached document is
            ' copied to ADRResponse.xml and no call is made. A missing element or an unparsable
            ' date raises an exception, which is logged, and the code falls through to a live
            ' call.
            If Not forcerAppelDuService Then
                Try
                    If System.IO.File.Exists(fichierReponseADR) Then
                        reponseADR.Load(fichierReponseADR)
                        Dim datedelareponsetrouvées = reponseADR.GetElementsByTagName("DatedelaReponse")
                        If datedelareponsetrouvées.Count = 0 Then
                            datedelareponsetrouvées = reponseADR.GetElementsByTagName("DatedelaReponse", "urn:ir:se_info_adr")
                        End If
                        Dim datetest As XmlElement = datedelareponsetrouvées(0)
                        Dim datReponse As String = datetest.InnerText
                        Dim datedelaReponseADR As Date = datReponse
                        If DateDiff(DateInterval.Day, Date.Today, datedelaReponseADR) >= 0 Then
                            reponseADR.Save(Application.StartupPath & "/TLSI/ADRResponse.xml")
                            ' Leaving here passes through Finally while the client is still
                            ' Nothing.
                            Exit Sub
                        End If
                    End If
                Catch ex As Exception
                    Dim message As String
                    If ex.InnerException Is Nothing Then
                        message = "exception dans appeler ADR : " & ex.Message & " " & ex.StackTrace
                    Else
                        message = "exception dans appeler ADR  : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
                    End If
                    Log(message)
                End Try
            End If
            ' The client is created only after a cache miss. Finally closes or aborts it on every
            ' path.
            ADRServiceClient = New ServiceADR.ADRServicePortTypeClient()
            Dim securityHeader As New Teleservices.SecurityHeaderType
            ' Appends the request-start line, date;time;REQUETE;DEB;number, to FisiADR.log.
            messagelog = Format(Now(), "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;DEB;" + Format(noreq, "00000000") + vbCrLf
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiADR.log", messagelog, True)
            If GetPrivateProfileint("FisiHRI", "tracexmlrq", 0, tcecini) = 1 Then
            End If
            Dim numserie14 As String
            numserie14 = numserie.ToString.TrimStart("0"c).PadLeft(12, "0"c)
            Dim pointDeTerminaison As ServiceEndpoint = ADRServiceClient.Endpoint
            ' The endpoint and card identities are handed to common_service_initialization. A
            ' False result ends the exchange before any header is built.
            Dim bok As Boolean = common_service_initialization(pointDeTerminaison, useVitale, identifiant_Type + cle_Identifiant_Type, code_specialite, type_Id_National + id_National, numserie.PadLeft(12, "0"c), compteur, G_resCPS, G_resVitale, "", False)
            If Not bok Then
                Exit Sub
            End If
            Dim contexteLogiciel As Teleservices.ContexteLPS
            ' The agreement flag or a test card selects the test IDAM and version; otherwise the
            ' production pair is used.
            If encoursagrement = 1 Or carte_de_test Then
                contexteLogiciel = createContexteLPS(type_Id_National + id_National, "TELTAREX", "IDAM_AGREMENT_TEST", "8.08")
            Else
                contexteLogiciel = createContexteLPS(type_Id_National + id_National, "TELTAREX", "IDAM_AGREMENT_PROD", "9.00")
            End If
            Try
                ' Both the BAM and the LPS context use the national identifier type followed by
                ' the identifier as emitter.
                Dim BAM_X = Create_Bam(type_Id_National + id_National)
                Dim requete_A = Create_Adr_Request()
                ' The outgoing body is saved to testAdr.xml before sending.
                serializeToFile(Application.StartupPath & "/TLSI/testAdr.xml", requete_A, "http://www.InterRegimes.fr/HR5")
                Dim requeteADR As New ServiceADR.acquerirLesDroitsRequest(securityHeader, contexteLogiciel, createMessageID(), BAM_X, requete_A)
                ' The call is synchronous. Its reply is written both to ADRResponse.xml for the
                ' consumer and to the keyed cache file that later same-day calls read.
                Dim replyADR As ServiceADR.acquerirLesDroitsResponse = ADRServiceClient.acquerirLesDroits(requeteADR)
                serializeToFile(Application.StartupPath & "/TLSI/ADRResponse.xml", replyADR, "http://www.InterRegimes.fr/HR5")
                serializeToFile(fichierReponseADR, replyADR, "http://www.InterRegimes.fr/HR5")
            Catch e As ServiceModel.FaultException
                Dim fault As FaultException = e
                Dim errorCode As String = ""
                messageErreur = GetMessageFault(fault, errorCode)
                ' The log line carries the message id and LPS instance, which ties the fault to
                ' the request that was sent.
                messagelog = DateTime.Now.ToLongDateString + ": message id = " + contexteLogiciel.Id + ": cps = " + id_National + ": lpsInst = " + contexteLogiciel.LPS.Instance + " : erreur = " + messageErreur + vbCrLf
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiADR.log", messagelog, True)
                If directCall Then
                    Dim encoder8 As New System.Text.UTF8Encoding(True)
                    ' Overwrites ADRResponse.xml through file number 98. SecurityElement.Escape
                    ' makes the code and message text XML-safe.
                    FileOpen(98, Application.StartupPath + "\TLSI\ADRResponse.xml", OpenMode.Output)
                    PrintLine(98, "<?xml version=" & Chr(34) + "1.0" + Chr(34) + " encoding=" + Chr(34) + "ISO8859-1" + Chr(34) + " ?>")
                    PrintLine(98, "<errors>")
                    PrintLine(98, "     <error>")
                    PrintLine(98, "         <code>" + System.Security.SecurityElement.Escape(errorCode) + "</code>")
                    PrintLine(98, "         <message>" + System.Security.SecurityElement.Escape(messageErreur) + "</message>")
                    PrintLine(98, "     </error>")
                    PrintLine(98, "</errors>")
                    FileClose(98)
                Else


                End If
                ' Returning here also skips the final completude message.
                Exit Sub
            End Try
        Catch e As System.ServiceModel.CommunicationObjectAbortedException
            Exit Sub
        Catch ex As CommunicationException
            Dim messageCommunication As String = ex.Message
            Dim monPing As New System.Net.NetworkInformation.Ping
            Try
                ' When the ping fails within 500 ms or throws, the raw communication text is
                ' replaced with a request to check the Internet connection.
                Dim monAdresse As System.Net.NetworkInformation.PingReply = monPing.Send("google.fr", 500)
                If monAdresse.Status = System.Net.NetworkInformation.IPStatus.Success Then
                Else
                    messageCommunication = "Votre connection Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
                End If
            Catch ex2 As Exception
                messageCommunication = "Votre connection Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
            End Try
            messagelog = DateTime.Now.ToLongDateString + ": cps = " + id_National + " : erreur = " + messageCommunication + vbCrLf
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiADR.log", messagelog, True)
            ' Same error document as for faults, but with an empty code element.
            If directCall Then
                Dim encoder8 As New System.Text.UTF8Encoding(True)
                FileOpen(98, Application.StartupPath + "\TLSI\ADRResponse.xml", OpenMode.Output)
                PrintLine(98, "<?xml version=" & Chr(34) + "1.0" + Chr(34) + " encoding=" + Chr(34) + "ISO8859-1" + Chr(34) + " ?>")
                PrintLine(98, "<errors>")
                PrintLine(98, "     <error>")
                PrintLine(98, "         <code></code>")
                PrintLine(98, "         <message>" + System.Security.SecurityElement.Escape(messageCommunication) + "</message>")
                PrintLine(98, "     </error>")
                PrintLine(98, "</errors>")
                FileClose(98)
            Else

            End If
            Exit Sub

        Catch e2 As ThreadAbortException
            ' A thread abort is logged as REQUETE;ERR.
            messagelog = Format(Now(), "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;Thread Aborted" + vbCrLf
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiADR.log", messagelog, True)
            Exit Sub
        Catch exc As Exception
            ' Any other error is logged with its message only, with no stack trace.
            messagelog = Format(Now(), "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;" + exc.Message + vbCrLf
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiADR.log", messagelog, True)
            Exit Sub
        Finally
            ' A faulted channel must be aborted because Close would throw on it. If Close fails,
            ' Abort is the fallback, so the client is released on every path.
            If ADRServiceClient IsNot Nothing Then
                If ADRServiceClient.State = CommunicationState.Faulted Then
                    ADRServiceClient.Abort()
                Else
                    Try
                        ADRServiceClient.Close()
                    Catch
                        ADRServiceClient.Abort()
                    End Try
                End If
            End If
        End Try
        ' Reached only when no earlier branch left with Exit Sub.
        If messagecompletude <> "" Then MsgBox(messagecompletude)
    End Sub

End Module
End Namespace
