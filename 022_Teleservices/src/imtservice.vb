' Looks up a beneficiary's treating doctor through a remote SOAP service and stores the result in
' medecinIMT and the statutIMT_exec/statutIMT_result statuses. interrogerMedecin first tries a
' per-day XML cache file and, failing that, initializes the shared service context, builds and
' sends the request from Create_interrogeIMT, and writes the response to disk. handle_IMT_response
' then parses that file into medecinIMT. Every outcome, success or error (the error side through
' gereErreur), ends in lanceCallBack, which runs the caller's callback, possibly through frmSync.
' Option Compare Text makes the string comparisons here, such as the nomApplication tests, ignore
' case.
Option Compare Text

Imports System.Windows.Forms



Public Module IMTservice


    ''' <summary>
    ''' When True, interrogerMedecin skips the cached-file lookup and always calls the service.
    ''' </summary>
    Public forcerAppelDuService As Boolean = False

    ''' <summary>
    ''' Form that lanceCallBack uses to marshal the callback; interrogerMedecin swaps in its own
    ''' argument for the length of one call and restores the previous value in its Finally.
    ''' </summary>
    Public frmSync As Windows.Forms.Form
    ''' <summary>
    ''' Replaced with a new MTstructure on every parse in handle_IMT_response; the error paths only
    ''' overwrite message and temps on whatever it already holds.
    ''' </summary>
    Public medecinIMT As MTstructure
    Public useVitale As Boolean
    ''' <summary>
    ''' When True, service faults and communication failures are also written as an errors XML
    ''' document to TLSI\IMTResponse.xml.
    ''' </summary>
    Public directCall As Boolean


    Public Event adr_exit()


    Dim messagecompletude As String = ""
    Dim noreq As Long = 0
    Dim messageerreur As String = ""
    Dim messagelog As String = ""
    Dim loadingform As Boolean = True

    Private commandlineargs() As String

    Public datereference As String
    ''' <summary>
    ''' lanceCallBack polls this outside TELTAREX, so a callback there never runs until something
    ''' sets it True.
    ''' </summary>
    Public initOK As Boolean = False

    Function imt_active() As Boolean

        ' The key defaults to 1, so a missing entry means active; any other stored value returns
        ' False.
        If GetPrivateProfileint("general", "appelAuto_IMT", 1, tcecini) = 1 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Remplissage du tag RequeteInfoMt du webservice
    ''' </summary>
    ''' <returns>Tag RequeteInfoMt du webservice</returns>
    Public Function Create_interrogeIMT() As SI_REQMT_SI_REQMT
        ' Filled entirely from module-level patient variables, which the caller must have set
        ' beforehand.
        Dim interrogationIMT As New SI_REQMT_SI_REQMT

        interrogationIMT.Temps = DateTime.UtcNow
        ' Setting TempsSpecified is what makes the serializer emit Temps at all.
        interrogationIMT.TempsSpecified = True


        interrogationIMT.BENEFICIAIRE = New Beneficiaire_SI_REQMT()
        interrogationIMT.BENEFICIAIRE.DateNai = getDateText_YYYY_MM_DD_FromXMLDate(date_Naissance)
        interrogationIMT.BENEFICIAIRE.RangNai = rang

		' The beneficiary's own NIR is sent only when present, while NirOD is always sent;
		' NIR_Beneficiaire must not be Nothing here, since Length is read on it.
		If NIR_Beneficiaire.Length > 0 Then
			interrogationIMT.BENEFICIAIRE.Nir = New Matricule_SI_REQMT()
			interrogationIMT.BENEFICIAIRE.Nir.Num = NIR_Beneficiaire
			interrogationIMT.BENEFICIAIRE.Nir.Cle = cle_NIR_Beneficiaire
		End If

        interrogationIMT.BENEFICIAIRE.NirOD = New Matricule_SI_REQMT()
        interrogationIMT.BENEFICIAIRE.NirOD.Num = NIR_Assure
        interrogationIMT.BENEFICIAIRE.NirOD.Cle = cle_NIR_Assure

        interrogationIMT.BENEFICIAIRE.COUVERTURE = New Couverture_SI_REQMT()


        ' These assignments change the shared variables themselves, so an empty code stays Nothing
        ' for every later reader, not just this request.
        If code_Centre = "" Then code_Centre = Nothing
        If code_Caisse = "" Then code_Caisse = Nothing


        interrogationIMT.BENEFICIAIRE.COUVERTURE.EntiteGestion = code_Centre
        interrogationIMT.BENEFICIAIRE.COUVERTURE.Organisme = code_Caisse
        interrogationIMT.BENEFICIAIRE.COUVERTURE.GrandRegime = code_Regime

        Return interrogationIMT
    End Function


    ''' <summary>
    ''' Envoi d'une requête pour interroger le service IMT avec l'identifiant praticien correspondant à ce couple numéro ADELI et clé personnel,
    ''' quand la réponse est obtenue, déclenchement de la fonction de retour passée en paramètre
    ''' </summary>
    ''' <param name="methode">Fonction de retour à appeler quand le retour du service est récupéré</param>
    Sub interrogerMedecin(Optional methode As BasicCallbackMethode = Nothing, Optional frmSync As Form = Nothing)
        'NOUVEL appel au service :
        Dim lectureIMT As DMTServiceClient = Nothing
        ' The parameter shadows the module field, hence the IMTservice qualifier.
        Dim frmSyncPrecedent As Form = IMTservice.frmSync
        If frmSync IsNot Nothing Then IMTservice.frmSync = frmSync
        Try
            Dim Path As String = My.Application.Info.DirectoryPath + "\TLSI\Reponses_IMT\"
            ' The cache folder is created on first use so that GetFiles and the later saves do not
            ' fail.
            If Not IO.Directory.Exists(Path) Then
                IO.Directory.CreateDirectory(Path)
            End If

            Dim di As New IO.DirectoryInfo(Path)
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                ' Today is midnight of the current date, so any file last written before today is
                ' deleted and the folder only holds responses from the current day.
                If fi.LastWriteTime.CompareTo(Today) < 0 Then
                    ' suppression de tous les fichiers antérieurs à aujourd'hui
                    fi.Delete()
                End If
            Next fi

            Dim dateComplete As DateTime = getDateText_YYYY_MM_DD_From_DD_MM_YYYY(DateTime.Now)
            ' datestring joins a four-digit year, a two-digit month and a two-digit day, so a
            ' month of 3 and a day of 5 give "0305" after the year.
            Dim datestring As String = Format(Year(dateComplete), "0000") & Format(Month(dateComplete), "00") & Format(dateComplete.Day, "00")

            ' The name depends only on the insured's NIR and key, the birth date, the rank and the
            ' day, so the same beneficiary queried again that day hits the same file and the next
            ' day misses it.
            Dim nom As String = NIR_Assure & cle_NIR_Assure & date_Naissance & rang & datestring
            Dim xdoc As New Xml.XmlDocument
            Dim fullname As String = Path + nom + ".xml"

            If Not forcerAppelDuService Then
                Try
                    If IO.File.Exists(fullname) Then

                        xdoc.Load(fullname)
                        Dim nodes As Xml.XmlNodeList = xdoc.GetElementsByTagName("Temps", "urn:ir:si_infomt")
                        If nodes.Count = 0 Then
                            nodes = xdoc.GetElementsByTagName("Temps", "urn:ir:si_infomt")
                        End If
                        ' With no Temps element nodes(0) is Nothing and InnerText throws; the
                        ' Catch below logs it and execution falls through to a live call, as it
                        ' does for any unreadable cached file.
                        Dim elem As Xml.XmlElement = nodes(0)
                        Dim temps_str As String = elem.InnerText
                        ' Converted by Visual Basic's implicit culture-based String-to-Date
                        ' conversion.
                        Dim temps As Date = temps_str
                        ' The cache is reused only when the stored Temps falls on today or a later
                        ' day.
                        If Not DateDiff(DateInterval.Day, Today, temps) < 0 Then

                            ' The cached response is copied to IMTResponse.xml so that file always
                            ' holds the last answer used, whether cached or live.
                            xdoc.Save(Application.StartupPath + "/TLSI/IMTResponse.xml")

                            handle_IMT_response(methode, fullname)

                            Log("Fin service IMT1")
                            ' Exit Sub still runs the Finally, so the client is aborted and
                            ' frmSync restored.
                            Exit Sub
                        End If
                    End If
                Catch ex As Exception
                    Dim temp As String
                    If ex.InnerException Is Nothing Then
                        temp = "exception dans appeler IMT : " + ex.Message + " " + ex.StackTrace
                    Else
                        temp = "exception dans appeler IMT : " + ex.Message + " " + ex.InnerException.Message + " " + ex.StackTrace
                    End If

                    Log(temp)
                End Try

            End If

            ' Created only after a cache miss; the Finally aborts it in every outcome.
            lectureIMT = New DMTServiceClient()
            Dim securityHeaderVar As SecurityHeaderType = New SecurityHeaderType()
            Dim tryCount As Long = 0
            ' tryCount never changes here, so the logged counter is always "00000000".
            Dim str_DEB As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;DEB;" + Format(tryCount, "00000000") + vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiIMT.log", str_DEB, True)
            Dim res As Integer = GetPrivateProfileint("FisiHRI", "tracexmlrq", 0, tcecini)
            If res = 1 Then
            End If

            Dim NIS As String = numserie.ToString.TrimStart("0"c).PadLeft(12, "0"c)
            Dim identifiant As String = identifiant_Type + cle_Identifiant_Type

            ' In replacement mode the replacing identifier is used; only TELTAREX appends its key.
            If moderemplacement = 1 Then
                If nomApplication = "TELTAREX" Then
                    identifiant = identremplace & cleidentremplace
                Else
                    identifiant = identremplace
                End If


            End If
            ' numserie is left-padded with zeros to 12 characters, so "123" becomes
            ' "000000000123"; a false return sends control to gereErreur before any request is
            ' built.
            Dim ok As Boolean = common_service_initialization(lectureIMT.Endpoint, useVitale, identifiant, code_specialite, type_Id_National & id_National, numserie.PadLeft(12, "0"c), compteur, G_resCPS, G_resVitale, "", False)

            ' A failed initialization is reported as an error, with the callback, as the other
            ' failures are.
            If Not ok Then
                gereErreur(methode)
                Exit Sub
            End If

            Dim lpsContext As ContexteLPS

            If nomApplication = "TELTAREX" Then
                ' The minor version is padded to two digits, so version 3.5 gives "3.05".
                Dim version As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00")
                ' Or evaluates both operands; either the approval flag equal to 1 or a test card
                ' selects the test identifiers.
                If encoursagrement = 1 Or carte_de_test Then
                    lpsContext = createContexteLPS(type_Id_National & id_National, "TELTAREX", "<NUM_AGREMENT_LPS_1_TEST>", "9.01", version)
                Else
                    lpsContext = createContexteLPS(type_Id_National & id_National, "TELTAREX", "<NUM_AGREMENT_LPS_1_PROD>", "9.04", version)
                End If
            Else

                If encoursagrement = 1 Or carte_de_test Then
                    lpsContext = createContexteLPS(type_Id_National & id_National, "TALROTIA", "<NUM_AGREMENT_LPS_2_TEST>", "2.07", versiontc)

                Else

                    lpsContext = createContexteLPS(type_Id_National & id_National, "TALROTIA", "<NUM_AGREMENT_LPS_2_PROD>", "2.15", versiontc)

                End If
            End If
            Try

                Dim contexteAuth As ContexteBAM = Create_Bam(type_Id_National & id_National, False)

                Dim test As SI_REQMT_SI_REQMT = Create_interrogeIMT()

                If test.Temps.ToString Is Nothing Or test.ToString = "" Then
                    Throw New Exception("<Temps> incorrect ou non défini, appel du service impossible")
                End If

                Dim url As String = Application.StartupPath + "/TLSI/testIMT.xml"

                ' The outgoing request is written to testIMT.xml before sending, as a trace of
                ' what is sent.
                serializeToFile(url, test, "https://qualiflps.services-ps.ameli.fr/lps")

                Dim infoMtRequest As InfoMTRequest = New InfoMTRequest(lpsContext, securityHeaderVar, contexteAuth, createMessageID, test)


                ' When this setting is 1 no call is made: the popup waits for the user, and the
                ' IMTResponse.xml file as it then stands on disk is parsed as the answer and never
                ' copied to the cache.
                Dim injection As Object = GetPrivateProfileint("agrement", "injection", 0, tcecini)

                If injection = 1 Then
                    teleservices_librairie.afficherPopUp("Injecter le fichier et appuyer sur ok", popupErreurType.erreur)
                Else
                    Dim infoMTResponse As InfoMTResponse = lectureIMT.LireMT(infoMtRequest)
                    ' The live response goes both to IMTResponse.xml, which is parsed next, and to
                    ' the dated cache file that later calls the same day reuse.
                    serializeToFile(Application.StartupPath + "/TLSI/IMTResponse.xml", infoMTResponse, "https://qualiflps.services-ps.ameli.fr/lps")
                    serializeToFile(fullname, infoMTResponse, "https://qualiflps.services-ps.ameli.fr/lps")
                End If


                ' A Nothing path makes handle_IMT_response read IMTResponse.xml; a parse failure
                ' there propagates to the outer Catch g.
                handle_IMT_response(methode, Nothing)

            Catch vFault As ServiceModel.FaultException
                Dim code As String = ""

                ' code starts empty and is passed to GetMessageFault together with the fault.
                Dim msg As String = GetMessageFault(vFault, code)


                str_DEB = DateTime.Now.ToLongDateString() & ": message id = " & lpsContext.Id & ": cps = " & id_National & ": lpsInst = " & lpsContext.LPS.Instance & " : erreur = " & msg


                My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiIMT.log", str_DEB, True)

                ' On a fault, the errors file is only written when directCall is True; status and
                ' callback are set either way.
                If directCall Then
                    Dim f = New System.Text.UTF8Encoding(True)
                    ' Output mode overwrites the file, so any previous response is replaced by the
                    ' error document.
                    FileOpen(98, Application.StartupPath + "\TLSI\IMTResponse.xml", OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

                    PrintLine(98, "<?xml version=""1.0"" encoding=""ISO8859-1"" ?>")
                    PrintLine(98, "<errors>")

                    PrintLine(98, "     <error>")
                    ' SecurityElement.Escape turns characters such as < and & into entities so the
                    ' fault text cannot break the XML.
                    PrintLine(98, "         <code>" & System.Security.SecurityElement.Escape(code) & "</code>")
                    PrintLine(98, "         <message>" & System.Security.SecurityElement.Escape(msg) & "</message>")
                    PrintLine(98, "     </error>")
                    PrintLine(98, "</errors>")
                    FileClose(98)
                End If
                medecinIMT.message = msg
                gereErreur(methode)

                Exit Sub
            End Try
        Catch ct As ServiceModel.CommunicationObjectAbortedException
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiIMT.log", Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;" + ct.Message & vbNewLine, True)
            gereErreur(methode)
        Catch cs As ServiceModel.CommunicationException
            Dim messageP As String = cs.Message
            ' Pinging a public host with a 500 ms timeout tells a service error from a dead
            ' connection: a failed or throwing ping replaces the message, while a successful one
            ' keeps the service's own text.
            Dim p As New System.Net.NetworkInformation.Ping
            Try
                Dim r As System.Net.NetworkInformation.PingReply = p.Send("google.fr", 500)
                If r.Status = System.Net.NetworkInformation.IPStatus.Success Then
                Else
                    messageP = "Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
                End If
            Catch ex As Exception
                messageP = "Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
            End Try

            Dim str_DEB As String = DateTime.Now.ToLongDateString() & ": cps = " & id_National & " : erreur = " & messageP

            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiIMT.log", str_DEB, True)
            If directCall Then
                Dim f = New System.Text.UTF8Encoding(True)
                FileOpen(98, Application.StartupPath + "\TLSI\IMTResponse.xml", OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

                PrintLine(98, "<?xml version=""1.0"" encoding=""ISO8859-1"" ?>")
                PrintLine(98, "<errors>")

                PrintLine(98, "     <error>")
                PrintLine(98, "         <code></code>")
                PrintLine(98, "         <message>" & System.Security.SecurityElement.Escape(messageP) & "</message>")
                PrintLine(98, "     </error>")
                PrintLine(98, "</errors>")
                FileClose(98)
            Else

            End If
            ' As on the fault branch, status and callback are set whether or not directCall is
            ' True.
            medecinIMT.message = messageP
            gereErreur(methode)
            Exit Sub
        Catch f As System.Threading.ThreadAbortException
            Dim str_DEB As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;" + "Thread Aborted" & vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiIMT.log", str_DEB, True)
            gereErreur(methode)
            Exit Sub
        Catch g As Exception
            Dim logstring As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;" + g.Message & vbNewLine

            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiIMT.log", logstring, True)
            ' Every other exception is reported with this fixed card-reading message, whatever its
            ' real cause.
            medecinIMT.message = "CPS illisible ou mal introduite. " & System.Environment.NewLine & "Veuillez relire la CPS via le bouton du menu "
            gereErreur(methode)
            Exit Sub
        Finally
            ' Abort tears the channel down at once instead of closing it gracefully, which also
            ' suits a faulted channel.
            If lectureIMT IsNot Nothing Then lectureIMT.Abort()
            IMTservice.frmSync = frmSyncPrecedent
        End Try
    End Sub

    ''' <summary>
    ''' Only the execution status is set to error; statutIMT_result keeps its previous value, and
    ''' temps is stamped with local time.
    ''' </summary>
    Public Sub gereErreur(methode As BasicCallbackMethode)

        statutIMT_exec = statutIMTType.EnErreur
        medecinIMT.temps = DateTime.Now

        lanceCallBack(methode)
    End Sub

    Public Sub lanceCallBack(methode As BasicCallbackMethode)
        If nomApplication = "TELTAREX" Then
            If methode IsNot Nothing Then
                ' For TELTAREX the callback runs directly on the calling thread, with no wait and
                ' no marshaling.
                methode.Invoke()
            End If
        Else
            If methode IsNot Nothing Then
                ' Blocks the calling thread until initOK is set, checking every 200 ms; TELTAREX
                ' never waits.
                While Not initOK
                    System.Threading.Thread.Sleep(200)
                End While
                ' The module-level frmSync, which holds the form given to interrogerMedecin while
                ' it runs.
                If frmSync Is Nothing Then
                    methode.Invoke()
                Else
                    ' Control.Invoke runs the callback on the thread that owns the form's handle
                    ' and waits until it returns.
                    frmSync.Invoke(methode)
                End If
            End If
        End If
    End Sub

    Public Sub handle_IMT_response(methode As BasicCallbackMethode, Optional path_reponse As String = Nothing)
        Dim reponsexml As New Xml.XmlDocument

        ' Compared as a String, Nothing equals "", so an empty path also falls back to the default
        ' response file.
        If path_reponse <> Nothing Then
            reponsexml.Load(path_reponse)
        Else
            reponsexml.Load(My.Application.Info.DirectoryPath & "\TLSI\IMTResponse.xml")
        End If

        ' Only the first SI_INFOMT element is used; if there is none, infoMT is Nothing and the
        ' loop below throws to the caller.
        Dim nodes As Xml.XmlNodeList = reponsexml.DocumentElement.GetElementsByTagName("SI_INFOMT")
        Dim infoMT As Xml.XmlNode = nodes(0)

        ' A fresh structure means fields missing from this response stay at their defaults rather
        ' than keeping values from an earlier lookup.
        medecinIMT = New MTstructure

        Dim itemn As Xml.XmlNode
        Dim itemm As Xml.XmlNode
        Dim item As Xml.XmlNode
        Dim itemAdresse As Xml.XmlNode


        For Each itemm In infoMT.ChildNodes
            ' Matching on the upper-cased LocalName ignores namespace prefixes and letter case.
            Select Case itemm.LocalName.ToUpper()

                Case "BENEFICIAIRE"

                    For Each itemn In itemm.ChildNodes
                        Select Case itemn.LocalName.ToUpper()

                            ' Only NirOD is read into the beneficiary fields; a Nir element under
                            ' BENEFICIAIRE matches no Case and is skipped.
                            Case "NIROD"

                                For Each item In itemn.ChildNodes
                                    Select Case item.LocalName.ToUpper()

                                        Case "NUM"
                                            medecinIMT.nirBeneficiaire = item.InnerText
                                        Case "CLE"
                                            medecinIMT.cleBeneficiaire = item.InnerText

                                    End Select
                                Next

                            Case "DATENAI"
                                medecinIMT.dateBeneficiaire = itemn.InnerText
                            Case "RANGNAI"
                                medecinIMT.rangBeneficiaire = itemn.InnerText


                            Case "IMT"
                                For Each item In itemn.ChildNodes
                                    Select Case item.LocalName.ToUpper()
                                        Case "IDENTIFIANT"

                                            ' The identifier type is found by searching the
                                            ' element's whole outer XML, attributes included,
                                            ' tested in the order ADELI, PSAM, RPPS; the first
                                            ' match wins, and no match leaves all three unset.
                                            If item.OuterXml.ToString.Contains("ADELI") Then
                                                medecinIMT.idAdeli = item.InnerText
                                            ElseIf item.OuterXml.ToString.Contains("PSAM") Then
                                                medecinIMT.idPsam = item.InnerText
                                            ElseIf item.OuterXml.ToString.Contains("RPPS") Then
                                                medecinIMT.idRPPS = item.InnerText

                                            End If
                                        Case "NOMUSAGE"
                                            medecinIMT.Nom = item.InnerText
                                        Case "PRENOM"
                                            medecinIMT.Prenom = item.InnerText
                                        Case "ADRESSE"
                                            For Each itemAdresse In item.ChildNodes
                                                Select Case itemAdresse.LocalName.ToUpper
                                                    Case "COMPLEMENT"
                                                        medecinIMT.complement = itemAdresse.InnerText
                                                    Case "NUMEROVOIE"
                                                        medecinIMT.numAddresse = itemAdresse.InnerText
                                                    Case "NOMVOIE"
                                                        medecinIMT.nomVoie = itemAdresse.InnerText
                                                    Case "CODEPOSTAL"
                                                        medecinIMT.codePostal = itemAdresse.InnerText
                                                    Case "COMMUNE"
                                                        medecinIMT.commune = itemAdresse.InnerText
                                                    Case "INDICEREPETITION"
                                                        medecinIMT.repetition = itemAdresse.InnerText
                                                    Case "CODEPAYS"
                                                        medecinIMT.pays = itemAdresse.InnerText
                                                    Case "TYPEVOIE"
                                                        medecinIMT.typeVoie = itemAdresse.InnerText
                                                End Select
                                            Next


                                        Case Else


                                    End Select
                                Next

                            Case Else
                        End Select
                    Next

                Case "MESSAGE"
                    For Each itemn In itemm.ChildNodes
                        Select Case itemn.LocalName.ToUpper

                            Case "CODE"
                                medecinIMT.code = itemn.InnerText
                            Case "LIBELLE"
                                medecinIMT.message = itemn.InnerText

                        End Select
                    Next

                Case "TEMPS"
                    ' Temps is parsed as an XML dateTime and converted to UTC.
                    medecinIMT.temps = System.Xml.XmlConvert.ToDateTime(itemm.InnerText, Xml.XmlDateTimeSerializationMode.Utc)


            End Select
        Next


        ' "00" means found and "10" means not found, and both leave the execution status at
        ' NonLancé; any other code, or none at all, marks both statuses as errors.
        Select Case medecinIMT.code
            Case "00"
                statutIMT_result = statutIMTResult.MédecinTrouvé
                statutIMT_exec = statutIMTType.NonLancé
            Case "10"
                statutIMT_result = statutIMTResult.MédecinNonTrouvé
                statutIMT_exec = statutIMTType.NonLancé

            Case Else
                statutIMT_result = statutIMTResult.EnErreur
                statutIMT_exec = statutIMTType.EnErreur
        End Select

        ' The callback runs only after medecinIMT and both statuses are set, so it can read them.
        lanceCallBack(methode)

    End Sub

End Module
