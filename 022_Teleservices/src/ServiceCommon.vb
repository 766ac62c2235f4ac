Option Compare Text

Imports System.Xml.Serialization
Imports System.IO
Imports TLSi_AssertionLibrary
Imports TLSi_AssertionLibrary.AssertionFactory
Imports System.ServiceModel
Imports System.Windows.Forms

''' <summary>
''' One AssertionFactory serves every call. Whichever entry point runs first creates it. The
''' patient, card and practitioner fields below are filled before each call (by
''' initialiserServiceDeStructure and the host) and read by every service.
''' </summary>
Public Module ServiceCommon

    Public compteur As Integer
    Public numserie As String = ""
    Public NIR_Assure As String = ""
    Public cle_NIR_Assure As String = ""
    Public code_Regime As String = ""
    Public code_Caisse As String = ""
    Public code_Centre As String = ""
    Public NIR_Beneficiaire As String = ""
    Public cle_NIR_Beneficiaire As String = ""
    Public date_Certification_NIR As String = ""
    Public date_Naissance As String = ""
    Public rang As String = ""
    Public nom_Usuel As String = ""
    Public nom_Famille As String = ""
    Public nom_Patronymique As String = ""
    Public prenom_Beneficiaire As String = ""
    Public prenom_Usuel As String = ""
    Public type_Carte As String = ""
    Public type_Id_National As String = ""
    Public id_National As String = ""
    Public cle_Id_National As String = ""
    Public identifiant_Type As String = ""
    Public cle_Identifiant_Type As String = ""
    Public code_specialite As String = ""
    ''' <summary>
    ''' The specialty of the practitioner as the card gives it (code_specialite may be forced).
    ''' </summary>
    Public vrai_code_specialite As String = ""
    ''' <summary>
    ''' NIR of the practitioner, when the host knows it: it then names the account of the calls.
    ''' </summary>
    Public NIR_Praticien As String = ""
    Public versiontc As String = ""
    Public numeroDInstanceLps As String = ""

    ''' <summary>
    ''' Validity of a saved practitioner assertion, in seconds (3600 = one hour).
    ''' </summary>
    Const DELAI_VALIDITE_ASSERTION_PS = 3600

    Dim factory As TLSi_AssertionLibrary.AssertionFactory = Nothing
    ''' <summary>
    ''' Set once the PS attributes and the re-read callback are on the factory. Reading the PS card
    ''' clears it so they are installed again.
    ''' </summary>
    Dim attributs_initialises As Boolean = False
    Public Function GetMessageFault(ByVal faultException As FaultException, ByRef returnCode As String) _
                        As String

        Dim msg As Channels.MessageFault = faultException.CreateMessageFault
        Dim exceptionMsg As String = "EXCEPTION MESSAGE:" & vbNewLine & faultException.Message & vbNewLine
        Dim code_ns As String = "CODE NAMESPACE   : " & faultException.Code.Namespace
        Dim code_name As String = "CODE NAME        : " & faultException.Code.Name
        Dim errors As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim element As String
        Dim code As String
        Dim message As String

        If msg.HasDetail Then
            Using xr = msg.GetReaderAtDetailContents
                ' End tags are consumed explicitly and ReadElementString moves past each element,
                ' so every pass advances the reader.
                Do While Not xr.EOF
                    If xr.NodeType = Xml.XmlNodeType.EndElement Then
                        xr.ReadEndElement()
                        Continue Do
                    End If
                    element = xr.LocalName
                    code = ""
                    If xr.AttributeCount <> 0 Then
                        code = xr.GetAttribute("code")
                    End If
                    ' The text starts with "code)" so the first entry closes the "(" opened in the
                    ' header. For example, subcode S, reason R and code 12 give "(S, reason =
                    ' R,12)" followed by a blank line and the text.
                    message = code & ")" & Environment.NewLine & Environment.NewLine & xr.ReadElementString
                    ' Keys are local names, so a second detail element with the same name makes
                    ' Add throw.
                    errors.Add(element, message)
                Loop
            End Using
        End If

        ' With detail entries the header is short. Without them it also carries the code
        ' namespace, code name and exception message.
        If errors.Count > 0 Then
            Dim erreurCode As String = "erreur inconnue"
            If msg.Code.SubCode IsNot Nothing Then
                erreurCode = msg.Code.SubCode.Name
            End If
            GetMessageFault = "erreur lors de l'appel : (" & erreurCode & ", " & vbNewLine & "reason = " & msg.Reason.ToString & ","
        Else
            ' A SOAP 1.1 fault carries no subcode: its own code names the error.
            GetMessageFault = code_ns & vbNewLine & code_name & vbNewLine & exceptionMsg & vbNewLine & "erreur lors de l'appel : (" & If(msg.Code.SubCode, msg.Code).Name & ")" & vbNewLine & "reason = " & msg.Reason.ToString & vbNewLine
        End If
        For Each [error] As KeyValuePair(Of String, String) In errors
            GetMessageFault = GetMessageFault & [error].Value & Environment.NewLine
        Next

        returnCode = If(msg.Code.SubCode, msg.Code).Name


        Return GetMessageFault
    End Function


    ''' <summary>
    ''' Returns Nothing when deserialization fails; the error only goes to the console. Opening the
    ''' reader is outside the Try, so a missing file throws to the caller.
    ''' </summary>
    Public Function deserializeFromFile(ByVal fichier As String, ByVal type As Type, ByVal namespaceUrl As String) As Object
        Dim rep As Object = Nothing

        Dim reader As New StreamReader(fichier)
        Try
            Dim serializer As XmlSerializer = New XmlSerializer(type, namespaceUrl)
            rep = serializer.Deserialize(reader)

        Catch ex As Exception
            Console.WriteLine(ex)
        Finally
            reader.Close()
        End Try
        Return rep
    End Function


    Public Sub serializeToFile(ByVal fichier As String, ByVal rep As Object, ByVal namespaceUrl As String)
        ' This overwrites any existing file. A failed Serialize leaves it empty or partial.
        Dim writer As New StreamWriter(fichier)
        Try
            Dim serializer As XmlSerializer = New XmlSerializer(rep.GetType(), namespaceUrl)
            serializer.Serialize(writer, rep)
        Catch ex As Exception
            Console.WriteLine(ex)

        Finally
            writer.Close()
        End Try
    End Sub
    '@************************************************************************************
    '@Short description :      initialise la carte vitale au service : lecture du porteur
    '@Version / date :          1.0
    Public Function initialiser_carte_vitale(ByVal g_resVitale As String, ByRef compteur As Integer) As Boolean
        ' Returns True only for the CarteLue status. Exceptions are shown in a message box and
        ' give False.
        initialiser_carte_vitale = False
        Try
            If (factory Is Nothing) Then
                factory = New TLSi_AssertionLibrary.AssertionFactory()
            End If
            Dim result As AssertionFactory.Statut_Lecteur = factory.initialiserCarteVitale(g_resVitale, compteur)
            ' ICI ON LIT LE NIR
            If result = TLSi_AssertionLibrary.AssertionFactory.Statut_Lecteur.CarteLue Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function


    '@************************************************************************************
    '@Function :               lireCartePS_Internal
    '@Version / date :          1.0
    Public Sub lireCartePS_Internal(ByVal g_cps As String, ByVal g_resVitale As String, ByVal code_porteur As String) ' SDK 
        Try
            If (factory Is Nothing) Then
                factory = New AssertionFactory()
            End If

            ' When the channel lookup fails, the signature is not initialized and no error is
            ' raised.
            If (getCanal(tcecini, False, g_resVitale, g_cps)) Then

                factory.initialize_cps_signature(g_cps, g_resVitale, canal_cps_id, canal_vitale_id, code_porteur)
            End If

            ' Forces the next common_service_initialization to reinstall the callback and PS
            ' attributes.
            attributs_initialises = False
        Catch ex As TLSi_AssertionLibrary.AssertionException
            Dim contenu As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & ex.Message & " details : " & ex.ToString & vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiADR.log", contenu, True)
            ' The message box appears only when the exception's message is exactly "Slot CPS
            ' invalide". Every other error is only appended to FisiADR.log.
            If ex.Message = "Slot CPS invalide" Then
                MessageBox.Show("Erreur de lecture de la carte CPS" & vbNewLine & vbNewLine & "Veuillez enlevez et remettre la carte CPS du lecteur" & vbNewLine & vbNewLine & "Puis appuyez sur ""OK""")
            End If
        Catch ex2 As Exception
            Dim contenu As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & ex2.Message & " details : " & ex2.ToString & vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiADR.log", contenu, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reports CpsStatusNotUsed before any factory exists, rather than creating one.
    ''' </summary>
    Public Function getCPS_Status() As AssertionFactory.CPS_Status
        If (factory Is Nothing) Then
            Return CPS_Status.CpsStatusNotUsed
        Else
            Return factory.CpsStatus()
        End If
    End Function


    '@************************************************************************************
    '@Function :               lire_carte_ps_pour_callback
    '@Short description :      lecture de la carte PS
    '@Detail :                 Appelle de la dll Interflash
    '@Version / date :          1.0
    Public Sub lire_carte_ps_pour_callback(ByVal cpsResource As String, ByVal vitaleResource As String, ByVal codePin As String)
        Fisisv32.FISISV_LireCartePS(cpsResource, vitaleResource, codePin)
    End Sub

    ''' <summary>
    ''' The address a call goes to: the one the code names, unless the appSettings of the program's
    ''' .config give another one under that address as key (a run points the services at this
    ''' machine that way).
    ''' </summary>
    Public Function adresseService(ByVal adresse As String) As String
        Dim remplacement As String = System.Configuration.ConfigurationManager.AppSettings(adresse)
        If String.IsNullOrEmpty(remplacement) Then Return adresse
        Return remplacement
    End Function

    ''' <summary>
    ''' url names the service when it is not on the LPS platform (ApCV); avecAPCV adds the assertion
    ''' of the ApCV context to the call.
    ''' </summary>
    Public Function common_service_initialization(ByRef endPoint As System.ServiceModel.Description.ServiceEndpoint, ByVal useVitale As Boolean, _
                                    ByVal identifiant_Type As String, ByVal code_specialite As String, _
                                    ByVal cps_id As String, ByVal vitale_id As String, _
                                    ByVal compteur As Integer, ByVal g_cps As String, ByVal g_resVitale As String, _
                                    ByVal url As String, ByVal avecAPCV As Boolean) As Boolean

        Dim ServiceUrl As String = ""
        ' Qualification endpoint when encoursagrement is 1 or a test card is in use; production
        ' otherwise.
        If url <> "" Then
            ServiceUrl = url
        ElseIf (encoursagrement = 1 Or carte_de_test) Then
            ServiceUrl = "https://qualiflps.services-ps.ameli.fr/lps"
        Else
            ServiceUrl = "https://services-ps.ameli.fr/lps"
        End If

        Dim adresse As String = adresseService(ServiceUrl)
        endPoint.Address = New System.ServiceModel.EndpointAddress(adresse)
        endPoint.Binding = ClientsWeb.liaison(adresse, endPoint.Binding.MessageVersion.Envelope Is EnvelopeVersion.Soap12)

        If (factory Is Nothing) Then
            factory = New AssertionFactory()
        End If


        ' The attribute statement is built once, until the flag is cleared. codeSpecialiteAMO is
        ' always sent as "80".
        If Not attributs_initialises Then
            factory.relectureCartePsCallbackPtr = AddressOf lire_carte_ps_pour_callback
            factory.avecSignatureVitale = False

            Dim attribute_idFacturation As New TLSi_AssertionLibrary.SamlAttribute("identifiantFacturation", identifiant_Type)
            Dim attribute_specialite As New TLSi_AssertionLibrary.SamlAttribute("codeSpecialiteAMO", "80")

            factory.AttributeStatementPS = New TLSi_AssertionLibrary.SamlAttributeStatement()

            factory.AttributeStatementPS.addAttribute(attribute_idFacturation)
            factory.AttributeStatementPS.addAttribute(attribute_specialite)

            attributs_initialises = True

        End If


        ' A failed channel lookup skips assertion setup but still returns True. Only a failed
        ' initialize_assertions returns False.
        If (getCanal(tcecini, False, g_resVitale, g_cps)) Then
            If Not factory.initialize_assertions(False, cps_id, vitale_id, compteur, useVitale, g_cps, g_resVitale, canal_cps_id, canal_vitale_id, CPS_Status.CpsStatusNotUsed, avecAPCV) Then
                Return False
            End If

        End If
        Dim inspector As New MessageInspector(factory, useVitale)
        ' Behaviors keeps one behavior per type, so the endpoint must not already carry a
        ' MessageInspector.
        endPoint.Behaviors.Add(inspector)
        Return True
    End Function

    Public Function createMessageID() As AttributedURIType
        Dim retour As New AttributedURIType
        ' Gives values such as "uuid:" followed by a 36-character GUID.
        retour.Value = "uuid:" & Guid.NewGuid.ToString
        Return retour
    End Function


    ''' <summary>
    ''' versionLogiciel is the version of the running program; the context carries the approved
    ''' Version.
    ''' </summary>
    Public Function createContexteLPS(ByVal Emetteur As String, ByVal Nom As String, ByVal IDAM As String, ByVal Version As String, Optional ByVal versionLogiciel As String = "") As ContexteLPS
        Dim retour As New ContexteLPS
        retour.Emetteur = Emetteur
        Dim tempGen As DateTime = AssertionFactory.tempsGenerationAdrUTC
        ' The braces, 0 and T are literal characters; Z is written as it stands and read back as
        ' UTC, so the parsed value is the local time and ToUniversalTime returns the same UTC
        ' instant. The round trip through text only drops ticks below one millisecond.
        tempGen = DateTime.ParseExact(tempGen.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)

        retour.Temps = tempGen.ToUniversalTime()
        retour.Id = Guid.NewGuid.ToString()

        retour.Version = "01_00"
        retour.Nature = "CTXLPS"
        retour.LPS = New LOGICIEL
        retour.LPS.IDAM = New IdentiteStringRef
        retour.LPS.IDAM.R = "4"
        retour.LPS.IDAM.Value = IDAM
        retour.LPS.Version = Version
        retour.LPS.Nom = Nom
        retour.LPS.Instance = numeroDInstanceLps

        Return retour
    End Function

    ''' <summary>
    ''' Coverage data comes from module-level patient fields, not parameters, so they must be filled
    ''' before this call.
    ''' </summary>
    ''' <summary>
    ''' avecDateCertification sends the certification date of the beneficiary's NIR (the
    ''' declaration of the doctor needs it).
    ''' </summary>
    Public Function Create_Bam(ByVal cps_id As String, Optional ByVal avecDateCertification As Boolean = True) As ContexteBAM

        Dim return_context As New ContexteBAM
        return_context.Version = "01_02"
        return_context.Id = Guid.NewGuid.ToString()
        return_context.Temps = AssertionFactory.tempsGenerationAdr
        return_context.Emetteur = cps_id

        return_context.COUVERTURE = New Couverture
        return_context.COUVERTURE.GrandRegime = code_Regime

        ' Organisme is sent only for a numeric code above zero, kept as the original text. For
        ' example, "011" is sent and "000" is omitted. A conversion error such as overflow leaves
        ' the field unset.
        Try
            If Not code_Caisse Is Nothing Then
                If code_Caisse.Length > 0 And IsNumeric(code_Caisse) Then
                    If (Convert.ToInt32(code_Caisse) > 0) Then
                        return_context.COUVERTURE.Organisme = code_Caisse
                    End If
                End If
            End If

        Catch
        End Try

        Try
            If Not code_Centre Is Nothing Then
                If code_Centre.Length > 0 And IsNumeric(code_Centre) Then
                    If (Convert.ToInt32(code_Centre) > 0) Then
                        return_context.COUVERTURE.CodeCentre = code_Centre
                    End If
                End If
            End If
        Catch
        End Try

        return_context.COUVERTURE.ASSURE = New Assure
        return_context.COUVERTURE.ASSURE.Id = New NIR
        return_context.COUVERTURE.ASSURE.Id.Num = NIR_Assure
        return_context.COUVERTURE.ASSURE.Id.Cle = cle_NIR_Assure

        return_context.COUVERTURE.BENEFICIAIRE = New Beneficiaire
        ' date_Naissance is read as YYYYMMDD. For example, "19800315" becomes "1980-03-15".
        return_context.COUVERTURE.BENEFICIAIRE.DateNai = getDateText_YYYY_MM_DD_FromXMLDate(date_Naissance)
        return_context.COUVERTURE.BENEFICIAIRE.Rang = rang

        ' Nothing also counts as empty here, so no Nir element is written.
        If NIR_Beneficiaire <> "" Then
            return_context.COUVERTURE.BENEFICIAIRE.Nir = New NIRCertifie
            return_context.COUVERTURE.BENEFICIAIRE.Nir.Num = NIR_Beneficiaire
            return_context.COUVERTURE.BENEFICIAIRE.Nir.Cle = cle_NIR_Beneficiaire

            ' Turns Nothing into "" so the Length test below cannot throw.
            If date_Certification_NIR = vbNullString Then
                date_Certification_NIR = ""
            End If

            If date_Certification_NIR.Length = 0 Or Not avecDateCertification Then
                return_context.COUVERTURE.BENEFICIAIRE.Nir.DateCertificationSpecified = False
            Else
                return_context.COUVERTURE.BENEFICIAIRE.Nir.DateCertification = Mid(date_Certification_NIR, 1, 4) & "-" & Mid(date_Certification_NIR, 5, 2) & "-" & Mid(date_Certification_NIR, 7, 2)
                return_context.COUVERTURE.BENEFICIAIRE.Nir.DateCertificationSpecified = True
            End If
        End If
        Return return_context
    End Function


    ''' <summary>
    ''' For example, "15/03/1980" becomes "1980-03-15". The separators are ignored.
    ''' </summary>
    Public Function getDateText_YYYY_MM_DD_From_DD_MM_YYYY(ByVal xmlDate As String) As String
        Return Mid(xmlDate, 7, 4) & "-" & Mid(xmlDate, 4, 2) & "-" & Mid(xmlDate, 1, 2)
    End Function


    Public Function getDateText_YYYY_MM_DD_FromXMLDate(ByVal xmlDate As String) As String
        Return Mid(xmlDate, 1, 4) & "-" & Mid(xmlDate, 5, 2) & "-" & Mid(xmlDate, 7, 2)
    End Function


    Public Sub lireCartePS(ByVal g_cps As String, ByVal g_resVitale As String, ByVal code_porteur As String)
        ' Anything but a 4-character numeric PIN returns without reading the card or logging.
        If code_porteur.Length <> 4 Or Not IsNumeric(code_porteur) Then
            Return
        End If
        Try
            ' lireCartePS_Internal catches its own errors, so only errors raised inside its
            ' handlers, such as a failed log write, reach this handler.
            lireCartePS_Internal(g_cps, g_resVitale, code_porteur)
        Catch ex As Exception
            Dim erreur As String
            If ex.InnerException Is Nothing Then
                erreur = "exception dans lireCartePS: " & ex.Message & " " & ex.StackTrace
            Else
                erreur = "exception dans lireCartePS : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
            End If
            interneTeleservice.Log(erreur)
        End Try
    End Sub

    '@************************************************************************************
    '@Function :                isAssertionPsValide
    '@Short description :       Indique si l'assertionPS existante est toujours valide( dans le délai de 3600 secs)
    '@Version / date :          1.00
    Public Function isAssertionPsValide(ByVal cps_id As String) As Boolean

        ' A missing file, unreadable XML, or a missing or unparsable IssueInstant all give False.
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim fichier As String = My.Application.Info.DirectoryPath & "\TLSI\assertionPS.xml"
        If Not System.IO.File.Exists(fichier) Then
            Return False
        End If
        Dim sDate As String
        Dim dDate As DateTime
        Try
            xmlDoc.Load(fichier)
        Catch

            Return False
        End Try
        If xmlDoc.DocumentElement Is Nothing Then
            Return False
        End If
        If Not xmlDoc.DocumentElement.HasAttribute("IssueInstant") Then
            Return False
        End If
        sDate = xmlDoc.DocumentElement.GetAttribute("IssueInstant")
        If Not IsDate(sDate) Then
            Return False
        End If
        dDate = Convert.ToDateTime(sDate).ToUniversalTime()
        ' Read back in UTC, as UtcNow: for example, issued at 10:00:00 UTC, the assertion stays valid
        ' until 11:00:00 UTC.
        If dDate.AddSeconds(DELAI_VALIDITE_ASSERTION_PS).CompareTo(DateTime.UtcNow) < 0 Then
            Return False
        End If
        ' Matches only an element named exactly Subject, with no prefix.
        Dim liste As System.Xml.XmlNodeList = xmlDoc.DocumentElement.GetElementsByTagName("Subject")
        If liste.Count = 0 Then
            Return False
        End If
        Dim oSubject As System.Xml.XmlNode = liste.Item(0)
        Dim subjectList As System.Xml.XmlNodeList = oSubject.ChildNodes
        If subjectList.Count = 0 Then
            Return False
        End If

        ' The first child must be a text node: an element's Value is Nothing and never equals a
        ' non-empty cps_id. The comparison is case-insensitive under Option Compare Text.
        If cps_id <> subjectList.Item(0).Value Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The patient data of a call, read from the Vitale card for beneficiary benec. Without
    ''' useVitale the certification date of the NIR is also taken (a zero date counts as none).
    ''' </summary>
    Public Function initialiserStructureTeleservice(ByVal benec As Integer, ByVal useVitale As Boolean) As appelTeleserviceStructure
        Dim appel As New appelTeleserviceStructure
        appel.useVitale = useVitale
        appel.nirAssure = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
        appel.cle_nir_assure = VITALE.assure.Fields(VITALE_CLE_MATRICULE)
        appel.regime = VITALE.assure.Fields(VITALE_CODE_REGIME)
        appel.code_caisse = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)
        appel.code_centre = VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)
        appel.numserie_vitale = VITALE.assure.Fields(VITALE_NUMERO_SERIE)
        appel.dateNaissance = VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE)
        appel.rang = VITALE.benef(benec).Fields(VITALE_RANG_GEMELLAIRE)
        appel.nom_usuel = videsinothing(VITALE.benef(benec).Fields(VITALE_NOM_USUEL))
        appel.nom_patronymique = videsinothing(VITALE.benef(benec).Fields(VITALE_NOM_PATRO))
        appel.prenom_beneficiaire = videsinothing(VITALE.benef(benec).Fields(VITALE_PRENOM))
        appel.nir_beneficiaire = videsinothing(VITALE.benef(benec).Fields(VITALE_NIR_CERTIFIE))
        appel.cle_nir_beneficiaire = videsinothing(VITALE.benef(benec).Fields(VITALE_CLE_NIR_CERTIFIE))
        appel.date_certification = ""
        If Not useVitale Then
            appel.date_certification = videsinothing(VITALE.benef(benec).Fields(VITALE_DATE_NIR_CERTIFIE))
            If IsNumeric(appel.date_certification) AndAlso Val(appel.date_certification) = 0 Then appel.date_certification = ""
        End If
        Return appel
    End Function

    ''' <summary>
    ''' Puts the patient data of the call, and the practitioner of the CPS card in its current
    ''' situation, into the fields the services read.
    ''' </summary>
    Public Sub initialiserServiceDeStructure(ByVal appel As appelTeleserviceStructure)
        NIR_Assure = videsinothing(appel.nirAssure)
        cle_NIR_Assure = videsinothing(appel.cle_nir_assure)
        code_Regime = videsinothing(appel.regime)
        code_Caisse = videsinothing(appel.code_caisse)
        code_Centre = videsinothing(appel.code_centre)
        NIR_Beneficiaire = videsinothing(appel.nir_beneficiaire)
        cle_NIR_Beneficiaire = videsinothing(appel.cle_nir_beneficiaire)
        date_Certification_NIR = videsinothing(appel.date_certification)
        date_Naissance = videsinothing(appel.dateNaissance)
        rang = videsinothing(appel.rang)
        nom_Usuel = videsinothing(appel.nom_usuel)
        nom_Patronymique = videsinothing(appel.nom_patronymique)
        prenom_Beneficiaire = videsinothing(appel.prenom_beneficiaire)
        If videsinothing(appel.numserie_vitale) <> "" Then numserie = appel.numserie_vitale
        If bloc1cps.Fields IsNot Nothing AndAlso bloc1cps.Fields.Length > CPS_PRENOM Then
            type_Carte = bloc1cps.Fields(CPS_TYPE_CARTE)
            type_Id_National = bloc1cps.Fields(CPS_TYPE_IDENT)
            id_National = bloc1cps.Fields(CPS_NUMERO_IDENT)
            cle_Id_National = bloc1cps.Fields(CPS_CLE_IDENT)
            prenom_Usuel = bloc1cps.Fields(CPS_PRENOM)
            If Left(id_National, 2) = "99" Then carte_de_test = True
        End If
        If situec >= 0 AndAlso situcps(situec).Fields IsNot Nothing AndAlso situcps(situec).Fields.Length > CPS_CODE_SPECIALITE Then
            identifiant_Type = situcps(situec).Fields(CPS_IDENT_FACTURATION)
            cle_Identifiant_Type = situcps(situec).Fields(CPS_CLE_IDENT_FACTURATION)
            code_specialite = situcps(situec).Fields(CPS_CODE_SPECIALITE)
            vrai_code_specialite = code_specialite
        End If
    End Sub

    ''' <summary>
    ''' The instance identifier of this installation ([general] instanceTranscam of the INI file),
    ''' made once as a new GUID and kept in the file.
    ''' </summary>
    Public Function getInstanceTransCAM(ByVal fichierIni As String) As String
        Dim valeur As String = Space(255)
        Dim n As Integer = GetPrivateProfileString("general", "instanceTranscam", "", valeur, 255, fichierIni)
        If n = 0 Then
            valeur = Guid.NewGuid().ToString()
            WritePrivateProfileString("general", "instanceTranscam", valeur, fichierIni)
            Return valeur
        End If
        Return Left(valeur, n)
    End Function

    ''' <summary>
    ''' Logs the error of a call to the SESAM-Vitale API and keeps its text (see
    ''' Fisisv32.TrapSSVError), without showing it: the callers show their own message for the
    ''' codes that stop them, and pass it the results of FISISV_RecupStruct too (block types).
    ''' </summary>
    Public Function TrapError(ByVal ret As Integer) As Integer
        Return TrapSSVError(ret, 0)
    End Function

End Module
