' Looks up a beneficiary's declared treating doctor through a remote SOAP service, keeps each
' day's answers as XML files, and loads the answer into medecinIMT and the status globals.
' interrogerMedecin first deletes response files last written before today. It reuses a same-day
' response for the same insured person, birth date and rank unless forcerAppelDuService is set.
' Otherwise it initializes the endpoint from the identity fields the caller has set, builds the
' request from ServiceCommon state with Create_interrogeIMT, calls LireMT, and hands the stored
' answer to handle_IMT_response, which sets statutIMT_result and then invokes the caller's
' callback. Failures go through gereErreur, which marks the run as failed and invokes the same
' callback. The second namespace holds an XML-serializable error type whose setters raise change
' notifications.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.ServiceModel

Namespace ZenveLio

    '''<summary>
    '''Module containing a group of functions (pure code behavior)
    '''</summary>
    Public Module IMTservice

        ''' <summary>
        ''' Inside interrogerMedecin, the optional parameter of the same name hides this field.
        ''' </summary>
        Public frmSync As System.Windows.Forms.Form

        '<summary>
        'code behavior réponse à la demande SI_REQMT
        '</summary>
        Public medecinIMT As MTstructure
        ''' <summary>
        ''' interrogerMedecin reads useVitale, compteur, numserie, identifiant_Type,
        ''' cle_Identifiant_Type, code_specialite, type_Id_National and id_National to initialize
        ''' the call, so the caller sets them before calling it.
        ''' </summary>
        Public useVitale As Boolean
        ''' <summary>
        ''' When True, the fault and communication error paths also overwrite IMTResponse.xml with
        ''' an errors document that a direct caller can read.
        ''' </summary>
        Public directCall As Boolean
        Public compteur As Integer
        Public numserie As String
        Public nom_Usuel As String
        Public nom_Famille As String
        Public prenom_Beneficiaire As String
        Public nom_Patronymique As String
        Public prenom_Usuel As String
        Public identifiant_Type As String
        Public code_specialite As String
        Public cle_Identifiant_Type As String
        Public type_Carte As String
        Public type_Id_National As String
        Public id_National As String
        Public cle_Id_National As String
        Private commandlineargs() As String
        Public datereference As String 'used when service is called directly
        Public Event adr_exit()

        ''' <summary>
        ''' The ini value defaults to 1 when the key is absent; with Option Strict Off the integer
        ''' converts to Boolean, so 0 gives False and any other value gives True.
        ''' </summary>
        Public Function imt_active() As Boolean
            Return GetPrivateProfileint("general", "appelAuto_IMT", 1, tcecini)
        End Function


        ''' <summary>
        ''' Builds the request entirely from ServiceCommon state: birth date, rank, the beneficiary
        ''' and insured NIRs with their keys, and the coverage codes.
        ''' </summary>
        Public Function Create_interrogeIMT() As SI_REQMT_SI_REQMT
            Dim infoIMT As New SI_REQMT_SI_REQMT
            infoIMT.Temps = Date.UtcNow
            ' XmlSerializer writes an optional value-type element only when its matching Specified
            ' flag is True, so without this line Temps would be left out.
            infoIMT.TempsSpecified = True
            infoIMT.BENEFICIAIRE = New Beneficiaire_SI_REQMT
            infoIMT.BENEFICIAIRE.DateNai = ServiceCommon.getDateText_YYYY_MM_DD_FromXMLDate(ServiceCommon.date_Naissance)
            infoIMT.BENEFICIAIRE.RangNai = ServiceCommon.rang
            ' The beneficiary NIR block is attached only when a number is present; the insured NIR
            ' block (NirOD) is always sent.
            If ServiceCommon.NIR_Beneficiaire.Length > 0 Then
                infoIMT.BENEFICIAIRE.Nir = New Matricule_SI_REQMT
                infoIMT.BENEFICIAIRE.Nir.Num = ServiceCommon.NIR_Beneficiaire
                infoIMT.BENEFICIAIRE.Nir.Cle = ServiceCommon.cle_NIR_Beneficiaire
            End If
            infoIMT.BENEFICIAIRE.NirOD = New Matricule_SI_REQMT
            infoIMT.BENEFICIAIRE.NirOD.Num = ServiceCommon.NIR_Assure
            infoIMT.BENEFICIAIRE.NirOD.Cle = ServiceCommon.cle_NIR_Assure
            infoIMT.BENEFICIAIRE.COUVERTURE = New Couverture_SI_REQMT
            ' Empty centre and fund codes become Nothing so the serializer leaves those elements
            ' out instead of sending them empty; this also changes the shared ServiceCommon values
            ' for later callers.
            If ServiceCommon.code_Centre = "" Then
                ServiceCommon.code_Centre = Nothing
            End If
            If ServiceCommon.code_Caisse = "" Then
                ServiceCommon.code_Caisse = Nothing
            End If
            infoIMT.BENEFICIAIRE.COUVERTURE.EntiteGestion = ServiceCommon.code_Centre
            infoIMT.BENEFICIAIRE.COUVERTURE.Organisme = ServiceCommon.code_Caisse
            infoIMT.BENEFICIAIRE.COUVERTURE.GrandRegime = ServiceCommon.code_Regime

            Return infoIMT
        End Function
        ''' <summary>
        ''' When True, the same-day response file is ignored and the service is always called.
        ''' </summary>
        Public forcerAppelDuService As Boolean = False
        ''' <summary>
        ''' Resource names passed unchanged to common_service_initialization.
        ''' </summary>
        Private g_resCps As String = "CPS"
        Private g_resvitale As String = "Log_SV"
        Public versiontc As String = ""
        Dim messagecompletude As String = ""
        ''' <summary>
        ''' interrogerMedecin declares its own noreq and messagelog locals, so it writes those
        ''' locals and not these fields.
        ''' </summary>
        Dim noreq As Long = 0
        Dim messageerreur As String = ""
        Dim messagelog As String = ""
        Dim loadingform As Boolean = True
        ''' <summary>
        ''' The local initok declared in interrogerMedecin hides this field because VB names are
        ''' case-insensitive, so that method does not update it.
        ''' </summary>
        Public initOK As Boolean = False
        ''' <summary>
        ''' Every outcome ends in one of two ways: handle_IMT_response, which invokes the callback
        ''' itself, or gereErreur on failure.
        ''' </summary>
        Public Sub interrogerMedecin(Optional methode As BasicCallbackMethode = Nothing, Optional frmSync As System.Windows.Forms.Form = Nothing)
            Try
                Dim folderResponses As String = My.Application.Info.DirectoryPath & "\TLSI\Reponses_IMT\"
                If Not IO.Directory.Exists(folderResponses) Then IO.Directory.CreateDirectory(folderResponses)
                Dim di As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(folderResponses)
                'supprimer les fichiers XML de + de 24 h dans le répertoire "\Reponses_IMT"
                For Each f As System.IO.FileInfo In di.GetFiles
                    ' Deletes every file last written before midnight today, not files older than
                    ' 24 hours: a file written late yesterday is removed just after midnight.
                    If f.LastWriteTime.CompareTo(Date.Today) < 0 Then
                        f.Delete()
                    End If
                Next
                ' construire le nom de fichier de la réponse attendue à la requete 
                Dim jour As Date = CDate(ServiceCommon.getDateText_YYYY_MM_DD_From_DD_MM_YYYY(CStr(DateTime.Now)))
                ' Builds a day key as four-digit year, two-digit month and two-digit day; month 3
                ' becomes "03".
                Dim auj = Format(Year(jour), "0000") & Format(Month(jour), "00") & Format(jour.Day, "00")
                ' One cache file per insured NIR and key, birth date, rank and day, so a second
                ' query for the same person on the same day can reuse the stored answer.
                Dim fileReponseName As String = NIR_Assure & cle_NIR_Assure & date_Naissance & rang & auj

                ' voir s'il existe déjà une réponse

                Dim docXmlReponse As New System.Xml.XmlDocument
                Dim cheminFichierReponse As String = folderResponses & fileReponseName & ".xml"
                If Not forcerAppelDuService Then
                    Try
                        If IO.File.Exists(cheminFichierReponse) Then
                            'charger le doc XML et si date = TODAY récupérer les infos si ok sinon appeler IMT.
                            docXmlReponse.Load(cheminFichierReponse)
                            Dim listeTemps As Xml.XmlNodeList = docXmlReponse.GetElementsByTagName("Temps", "urn:ir:si_infomt")
                            If listeTemps.Count = 0 Then listeTemps = docXmlReponse.GetElementsByTagName("Temps", "urn:ir:si_infomt")
                            ' If the file has no Temps element this item is Nothing, InnerText
                            ' throws, and the catch below sends execution on to the live call.
                            Dim elemXmlTemps As Xml.XmlElement = listeTemps(0)
                            Dim svalue As String = elemXmlTemps.InnerText
                            Dim time As Date = CDate(svalue)

                            ' Accepts the stored answer only when its Temps falls on today or
                            ' later, counted in whole days from today.
                            If DateAndTime.DateDiff(DateInterval.Day, Date.Today, time) >= 0 Then
                                ' reponse valide
                                docXmlReponse.Save(Application.StartupPath & "/TLSI/IMTResponse.xml")
                                handle_IMT_response(methode, cheminFichierReponse) 'on utilise le fichier XML conrtenant la réponse
                                ' Runs after handle_IMT_response, so it replaces an EnErreur
                                ' execution status set there; the outcome is still kept in
                                ' statutIMT_result.
                                statutIMT_exec = statutIMTType.NonLancé
                                Exit Sub
                            End If
                        End If

                    Catch ex As Exception
                        ' Any failure while reading the cache is logged and the code falls through
                        ' to a live service call.
                        Dim slog As String = ""
                        If ex.InnerException Is Nothing Then slog = "exception dans appeler IMT : " & ex.Message & " " & ex.StackTrace Else slog = "exception dans appeler IMT : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
                        Log(slog)
                    End Try
                End If


                ' appele du serveur 
                Dim appel As New DMTServiceClient
                Dim secHeader As New SecurityHeaderType
                Dim noreq As Long = 0
                ' Log line layout is date;time;REQUETE;DEB; followed by the counter padded to
                ' eight digits; noreq is 0 here, so it prints 00000000.
                Dim messagelog = Format(Now(), "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE" & ";DEB;" & Format(noreq, "00000000") & vbCrLf
                ' The final True appends to FisiIMT.log rather than overwriting it.
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiIMT.log", messagelog, True)
                Dim rescps As String = ""
                If GetPrivateProfileint("FisiHRI", "tracexmlrq", 0, tcecini) = 1 Then
                End If
                ' Strips leading zeros and then left-pads to 12 digits: "00123" becomes
                ' "000000000123". PadLeft does not shorten longer values.
                rescps = numserie.ToString.TrimStart("0"c).PadLeft(12, "0"c)

                ' Identifiers are passed as type code plus key, and type plus national id, and
                ' numserie is padded to 12 digits without the trimming above.
                Dim initok As Boolean = ServiceCommon.common_service_initialization(appel.Endpoint, useVitale, identifiant_Type & cle_Identifiant_Type, code_specialite, type_Id_National & id_National, numserie.PadLeft(12, "0"c), compteur, g_resCps, g_resvitale, "", False)
                ' A failed initialization is reported as an error, with the callback, as the other
                ' failures are.
                If Not initok Then
                    gereErreur(methode)
                    Exit Sub
                End If
                Dim ctxLPS As ContexteLPS
                ' Or evaluates both operands; the test LPS context is chosen during certification
                ' or with a test card, otherwise the production one.
                If encoursagrement = 1 Or carte_de_test Then
                    ctxLPS = ServiceCommon.createContexteLPS(type_Id_National & id_National, "TELTAREX", "LPS_TEST_ID_PLACEHOLDER", "9.01")
                Else
                    ctxLPS = ServiceCommon.createContexteLPS(type_Id_National & id_National, "TELTAREX", "LPS_PROD_ID_PLACEHOLDER", "9.01")
                End If
                Try
                    Dim contexteBam As ContexteBAM = ServiceCommon.Create_Bam(type_Id_National & id_National)
                    Dim infoRequest As SI_REQMT_SI_REQMT = Create_interrogeIMT()
                    ' The exception thrown here is not a FaultException, so the outer generic
                    ' handler logs it and calls gereErreur.
                    If infoRequest.Temps.ToString() Is Nothing Or infoRequest.ToString = "" Then
                        Dim myExcep As New Exception("<Temps> incorrect ou non défini, appel du service impossible")
                        Throw myExcep
                    End If
                    ' Writes a copy of the outgoing request to testIMT.xml before it is sent.
                    ServiceCommon.serializeToFile(Application.StartupPath & "/TLSI/testIMT.xml", infoRequest, "https://qualiflps.services-ps.ameli.fr/lps")
                    Dim sr As New InfoMTRequest(ctxLPS, secHeader, contexteBam, ServiceCommon.createMessageID(), infoRequest)
                    ' With injection enabled, no request is sent: the user places a response file,
                    ' and handle_IMT_response then reads IMTResponse.xml as it stands.
                    Dim agrement As Integer = declare32.GetPrivateProfileint("agrement", "injection", 0, tcecini)
                    If agrement = 1 Then
                        MessageBox.Show("Injecter le fichier et appuyer sur ok")
                    Else
                        Dim reponse As InfoMTResponse = appel.LireMT(sr)
                        ' The first copy feeds handle_IMT_response below, which reads
                        ' IMTResponse.xml when given no path; the second becomes today's cache
                        ' entry for this person.
                        ServiceCommon.serializeToFile(Application.StartupPath & "/TLSI/IMTResponse.xml", reponse, "https://qualiflps.services-ps.ameli.fr/lps")
                        ServiceCommon.serializeToFile(cheminFichierReponse, reponse, "https://qualiflps.services-ps.ameli.fr/lps")
                    End If
                    handle_IMT_response(methode, Nothing)
                    ' As on the cache path, this replaces any EnErreur set by handle_IMT_response.
                    statutIMT_exec = statutIMTType.NonLancé
                Catch ex As FaultException
                    'ici gérer les exceptions : écrire un fichier d'erreur avec les informations sur les erreurs
                    Dim code As String = ""
                    Dim message As String = ServiceCommon.GetMessageFault(ex, code)
                    messagelog = Date.Now.ToLongDateString & ": message id = " & ctxLPS.Id & ": cps = " & id_National & ": lpsInst = " & ctxLPS.LPS.Instance & " : erreur = " & message
                    My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiIMT.log", messagelog, True)
                    ' The error file is written only with directCall; the message and the callback
                    ' are applied in both cases.
                    If directCall Then

                        Dim utf8 As New System.Text.UTF8Encoding(True)
                        ' OpenMode.Output truncates IMTResponse.xml, so the last successful answer
                        ' is replaced by this errors document.
                        FileOpen(98, Application.StartupPath & "\TLSI\IMTResponse.xml", OpenMode.Output)
                        PrintLine(98, "<?xml version=""1.0"" encoding=""ISO8859-1"" ?>")
                        PrintLine(98, "<errors>")
                        PrintLine(98, "     <error>")
                        ' SecurityElement.Escape turns characters such as < and & into entities,
                        ' so service text cannot break the XML.
                        PrintLine(98, "         <code>" & System.Security.SecurityElement.Escape(code) & "</code>")
                        PrintLine(98, "         <message>" & System.Security.SecurityElement.Escape(message) & "</message>")
                        PrintLine(98, "     </error>")
                        PrintLine(98, "</errors>")
                        FileClose(98)
                    End If
                    medecinIMT.message = message
                    gereErreur(methode)
                Finally
                    ' Abort runs in Finally, so the client channel is torn down on success and on
                    ' failure alike.
                    appel.Abort()
                End Try
            Catch ex2 As System.ServiceModel.CommunicationObjectAbortedException
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiIMT.log", Format(Now(), "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE" & ";ERR;" & ex2.Message & vbCrLf, True)
                gereErreur(methode)
            Catch ex1 As System.ServiceModel.CommunicationException
                Dim msg As String = ex1.Message
                ' Pings a public host with a 500 ms timeout; when the ping fails or throws, the
                ' service message is replaced by a connectivity message, otherwise the original
                ' exception text is kept.
                Dim ping As New System.Net.NetworkInformation.Ping()
                Try
                    Dim reply As System.Net.NetworkInformation.PingReply = ping.Send("google.fr", 500)
                    If reply.Status = Net.NetworkInformation.IPStatus.Success Then
                    Else
                        msg = "Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
                    End If
                Catch
                    msg = "Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
                End Try

                Dim messagelog As String = Date.Now.ToLongDateString & ": cps = " & id_National & " : erreur = " & msg

                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiIMT.log", messagelog, True)
                If directCall Then
                    Dim utf8 As New System.Text.UTF8Encoding(True)
                    FileOpen(98, Application.StartupPath & "\TLSI\IMTResponse.xml", OpenMode.Output)
                    PrintLine(98, "<?xml version=""1.0"" encoding=""ISO8859-1"" ?>")
                    PrintLine(98, "<errors>")
                    PrintLine(98, "     <error>")
                    ' Communication failures carry no service code, so the code element stays
                    ' empty.
                    PrintLine(98, "         <code></code>")
                    PrintLine(98, "         <message>" & msg & "</message>")
                    PrintLine(98, "     </error>")
                    PrintLine(98, "</errors>")
                    FileClose(98)
                End If
                ' As on the fault path, the message and the callback are applied here whether or
                ' not directCall is set.
                medecinIMT.message = msg
                gereErreur(methode)

            Catch exthr As Threading.ThreadAbortException
                Dim messagelog As String = Format(Now(), "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE" & ";ERR;" & "Thread Aborted" & vbCrLf
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiIMT.log", messagelog, True)
                gereErreur(methode)
            Catch exgen As Exception
                Dim statusmessage As String = Format(Now(), "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE" & ";ERR;" & exgen.Message & vbCrLf
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiIMT.log", statusmessage, True)
                gereErreur(methode)
            End Try
        End Sub
        ''' <summary>
        ''' Marks the run as failed, stamps medecinIMT with local time and invokes the callback; the
        ''' error paths in interrogerMedecin call it last.
        ''' </summary>
        Public Sub gereErreur(methode As BasicCallbackMethode)
            statutIMT_exec = statutIMTType.EnErreur
            medecinIMT.temps = DateTime.Now
            lanceCallBack(methode)
        End Sub
        Sub lanceCallBack(methode As BasicCallbackMethode)
            ' The callback runs synchronously on the calling thread, and a Nothing callback is
            ' skipped.
            If methode IsNot Nothing Then methode.Invoke
        End Sub

        ''' <summary>
        ''' Parses a SI_INFOMT response into a fresh medecinIMT, maps the return code to
        ''' statutIMT_result and invokes the callback; if it throws part way, medecinIMT stays
        ''' partly filled and the callback is not invoked.
        ''' </summary>
        Public Sub handle_IMT_response(methode As BasicCallbackMethode, Optional path_reponse As String = Nothing)
            ' lire le fichier de réponse
            Dim xmlDoc As New Xml.XmlDocument
            ' In VB a string compared with Nothing is treated as empty, so both Nothing and ""
            ' fall back to IMTResponse.xml.
            If path_reponse <> Nothing Then xmlDoc.Load(path_reponse) Else xmlDoc.Load(My.Application.Info.DirectoryPath & "\TLSI\IMTResponse.xml")
            Dim elementsInfo As Xml.XmlNodeList = xmlDoc.DocumentElement.GetElementsByTagName("SI_INFOMT")
            ' First SI_INFOMT element; if there is none this is Nothing and the loop below throws.
            Dim XMLinfoMTnode As Xml.XmlNode = elementsInfo.Item(0)
            medecinIMT = New MTstructure

            Dim parcoursChildComptesNodes As Xml.XmlNode
            Dim parcoursChildNodes As Xml.XmlNode
            Dim parcoursChildIMT As Xml.XmlNode
            Dim parcoursChildADR As Xml.XmlNode
            ' Option Compare Text makes these = tests case-insensitive, so "Beneficiaire" also
            ' matches; nested levels use ToUpper for the same effect.
            For Each parcoursChildComptesNodes In XMLinfoMTnode.ChildNodes 'Beneficiaire_SI_INFOMT
                If parcoursChildComptesNodes.LocalName = "BENEFICIAIRE" Then
                    For Each parcoursChildNodes In parcoursChildComptesNodes.ChildNodes
                        Select Case parcoursChildNodes.LocalName.ToUpper
                            Case "NIROD"
                                For Each parcoursChildIMT In parcoursChildNodes.ChildNodes
                                    Select Case parcoursChildIMT.LocalName.ToUpper
                                        Case "NUM"
                                            medecinIMT.nirBeneficiaire = parcoursChildIMT.InnerText
                                        Case "CLE"
                                            medecinIMT.cleBeneficiaire = parcoursChildIMT.InnerText
                                    End Select
                                Next
                            Case "DATENAI"
                                medecinIMT.dateBeneficiaire = parcoursChildNodes.InnerText
                            Case "RANGNAI"
                                medecinIMT.rangBeneficiaire = parcoursChildNodes.InnerText
                            Case "IMT"
                                For Each parcoursChildIMT In parcoursChildNodes.ChildNodes
                                    Select Case parcoursChildIMT.LocalName.ToUpper
                                        Case "IDENTIFIANT"
                                            ' The identifier kind is found by searching the
                                            ' element's full XML for ADELI, then PSAM, then RPPS;
                                            ' the first match wins, and String.Contains is
                                            ' case-sensitive whatever Option Compare says.
                                            If parcoursChildIMT.OuterXml.ToString.Contains("ADELI") Then medecinIMT.idAdeli = parcoursChildIMT.InnerText Else If parcoursChildIMT.OuterXml.ToString.Contains("PSAM") Then medecinIMT.idPsam = parcoursChildIMT.InnerText Else If parcoursChildIMT.OuterXml.ToString.Contains("RPPS") Then medecinIMT.idRPPS = parcoursChildIMT.InnerText
                                        Case "NOMUSAGE"
                                            medecinIMT.Nom = parcoursChildIMT.InnerText
                                        Case "PRENOM"
                                            medecinIMT.Prenom = parcoursChildIMT.InnerText
                                        Case "ADRESSE"
                                            For Each parcoursChildADR In parcoursChildIMT.ChildNodes
                                                Select Case parcoursChildADR.LocalName.ToUpper
                                                    Case "COMPLEMENT"
                                                        medecinIMT.complement = parcoursChildADR.InnerText
                                                    Case "NUMEROVOIE"
                                                        medecinIMT.numAddresse = parcoursChildADR.InnerText
                                                    Case "NOMVOIE"
                                                        medecinIMT.nomVoie = parcoursChildADR.InnerText
                                                    Case "CODEPOSTAL"
                                                        medecinIMT.codePostal = parcoursChildADR.InnerText
                                                    Case "COMMUNE"
                                                        medecinIMT.commune = parcoursChildADR.InnerText
                                                    Case "INDICEREPETITION"
                                                        medecinIMT.repetition = parcoursChildADR.InnerText
                                                    Case "CODEPAYS"
                                                        medecinIMT.pays = parcoursChildADR.InnerText
                                                End Select
                                            Next
                                        Case Else
                                    End Select
                                Next
                            Case Else
                        End Select
                    Next
                ElseIf parcoursChildComptesNodes.LocalName = "MESSAGE" Then
                    For Each parcoursChildIMT In parcoursChildComptesNodes.ChildNodes
                        Select Case parcoursChildIMT.LocalName.ToUpper
                            Case "CODE"
                                medecinIMT.code = parcoursChildIMT.InnerText
                            Case "LIBELLE"
                                medecinIMT.message = parcoursChildIMT.InnerText
                        End Select
                    Next
                ElseIf parcoursChildComptesNodes.LocalName = "TEMPS" Then
                    ' Parsed as UTC; a malformed value throws and stops the parse before the
                    ' callback.
                    medecinIMT.temps = Xml.XmlConvert.ToDateTime(parcoursChildComptesNodes.InnerText, Xml.XmlDateTimeSerializationMode.Utc)
                End If
            Next
            ' "00" means doctor found and "10" means not found; any other code, including an empty
            ' one when MESSAGE is missing, marks both result and execution as failed.
            Select Case medecinIMT.code
                Case "00"
                    statutIMT_result = statutIMTResult.MédecinTrouvé
                Case "10"
                    statutIMT_result = statutIMTResult.MédecinNonTrouvé
                Case Else
                    statutIMT_result = statutIMTResult.EnErreur
                    statutIMT_exec = statutIMTType.EnErreur
            End Select
            lanceCallBack(methode)
        End Sub
    End Module
End Namespace

Namespace ZenveLio.ServiceINS

    ''' <summary>
    ''' Error element in the urn:siram namespace: severity, code and message id are XML attributes
    ''' and Value is the element's text, and every setter raises PropertyChanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:siram")>  _
    Public Class type_erreur
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Severity is held as a qualified name, so it serializes with a namespace prefix.
        ''' </summary>
        Private severiteField As System.Xml.XmlQualifiedName

        Private codeField As String

        Private messageIDField As String

        Private valueField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property severite() As System.Xml.XmlQualifiedName
            Get
                Return Me.severiteField
            End Get
            Set
                Me.severiteField = value
                Me.RaisePropertyChanged("severite")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
                Me.RaisePropertyChanged("code")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property messageID() As String
            Get
                Return Me.messageIDField
            End Get
            Set
                Me.messageIDField = value
                Me.RaisePropertyChanged("messageID")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Copies the event's backing delegate to a local before testing it, so a handler removed
        ''' between the test and the call cannot cause a call on Nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

End Namespace
