Option Compare Text

Imports System.Xml.Serialization
Imports System.IO
Imports TLSi_AssertionLibrary
Imports TLSi_AssertionLibrary.AssertionFactory
Imports System.ServiceModel
Imports System.Windows.Forms
Imports ZenveLio.ServiceADR

Namespace ZenveLio
''' <summary>
''' One AssertionFactory serves every call. Whichever entry point runs first creates it.
''' </summary>
Module ServiceCommon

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
            GetMessageFault = code_ns & vbNewLine & code_name & vbNewLine & exceptionMsg & vbNewLine & "erreur lors de l'appel : (" & msg.Code.SubCode.Name & ")" & vbNewLine & "reason = " & msg.Reason.ToString & vbNewLine
        End If
        For Each [error] As KeyValuePair(Of String, String) In errors
            GetMessageFault = GetMessageFault & [error].Value & Environment.NewLine
        Next

        returnCode = msg.Code.SubCode.Name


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
            If (getCanal(structures_publiques_librairie.tcecini, False, g_resVitale, g_cps)) Then

                factory.initialize_cps_signature(g_cps, g_resVitale, canal_cps_id, canal_vitale_id, code_porteur)
            End If

            ' Forces the next common_service_initialization to reinstall the callback and PS
            ' attributes.
            attributs_initialises = False
        Catch ex As TLSi_AssertionLibrary.AssertionException
            Dim contenu As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & ex.Message & " details : " & ex.ToString & vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiADR.log", contenu, True)
            ' The message box appears only when the full exception text is exactly "Slot CPS
            ' invalide". Every other error is only appended to FisiADR.log.
            If ex.ToString = "Slot CPS invalide" Then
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

    Public Function common_service_initialization(ByRef endPoint As System.ServiceModel.Description.ServiceEndpoint, ByVal useVitale As Boolean, _
                                    ByVal identifiant_Type As String, ByVal code_specialite As String, _
                                    ByVal cps_id As String, ByVal vitale_id As String, _
                                    ByVal compteur As Integer, ByVal g_cps As String, ByVal g_resVitale As String) As Boolean

        Dim ServiceUrl As String = ""
        ' Qualification endpoint when encoursagrement is 1 or a test card is in use; production
        ' otherwise.
        If (encoursagrement = 1 Or carte_de_test) Then
            ServiceUrl = "https://qualiflps.services-ps.ameli.fr/lps"
        Else
            ServiceUrl = "https://services-ps.ameli.fr/lps"
        End If

        endPoint.Address = New System.ServiceModel.EndpointAddress(ServiceUrl)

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
        If (getCanal(structures_publiques_librairie.tcecini, False, g_resVitale, g_cps)) Then
            If Not factory.initialize_assertions(False, cps_id, vitale_id, compteur, useVitale, g_cps, g_resVitale, canal_cps_id, canal_vitale_id, CPS_Status.CpsStatusNotUsed) Then
                Return False
            End If

        End If
        Dim inspector As New MessageInspector(factory, useVitale)
        ' Behaviors keeps one behavior per type, so the endpoint must not already carry a
        ' MessageInspector.
        endPoint.Behaviors.Add(inspector)
        Return True
    End Function

    Public Function createMessageID() As ServiceADR.AttributedURIType
        Dim retour As New ServiceADR.AttributedURIType
        ' Gives values such as "uuid:" followed by a 36-character GUID.
        retour.Value = "uuid:" & Guid.NewGuid.ToString
        Return retour
    End Function


    Public Function createContexteLPS(ByVal Emetteur As String, ByVal Nom As String, ByVal IDAM As String, ByVal Version As String) As ServiceADR.ContexteLPS
        Dim retour As New ServiceADR.ContexteLPS
        retour.Emetteur = Emetteur
        Dim tempGen As DateTime = AssertionFactory.tempsGenerationAdrUTC
        ' In both patterns the braces, 0, T and Z are literal characters. The round trip through
        ' text only drops ticks below one millisecond. The parsed value has Kind Unspecified, and
        ' ToUniversalTime converts it as if it were local time.
        tempGen = DateTime.ParseExact(tempGen.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)

        retour.Temps = tempGen.ToUniversalTime()
        retour.Id = Guid.NewGuid.ToString()

        retour.Version = "01_00"
        retour.Nature = "CTXLPS"
        retour.LPS = New ServiceADR.LOGICIEL
        retour.LPS.IDAM = New ServiceADR.IdentiteStringRef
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
    Public Function Create_Bam(ByVal cps_id As String) As ServiceADR.ContexteBAM

        Dim return_context As New ServiceADR.ContexteBAM
        return_context.Version = "01_02"
        return_context.Id = Guid.NewGuid.ToString()
        return_context.Temps = AssertionFactory.tempsGenerationAdr
        return_context.Emetteur = cps_id

        return_context.COUVERTURE = New ServiceADR.Couverture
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

        return_context.COUVERTURE.ASSURE = New ServiceADR.Assure
        return_context.COUVERTURE.ASSURE.Id = New ServiceADR.NIR
        return_context.COUVERTURE.ASSURE.Id.Num = NIR_Assure
        return_context.COUVERTURE.ASSURE.Id.Cle = cle_NIR_Assure

        return_context.COUVERTURE.BENEFICIAIRE = New ServiceADR.Beneficiaire
        ' date_Naissance is read as YYYYMMDD. For example, "19800315" becomes "1980-03-15".
        return_context.COUVERTURE.BENEFICIAIRE.DateNai = getDateText_YYYY_MM_DD_FromXMLDate(date_Naissance)
        return_context.COUVERTURE.BENEFICIAIRE.Rang = rang

        ' Nothing also counts as empty here, so no Nir element is written.
        If NIR_Beneficiaire <> "" Then
            return_context.COUVERTURE.BENEFICIAIRE.Nir = New ServiceADR.NIRCertifie
            return_context.COUVERTURE.BENEFICIAIRE.Nir.Num = NIR_Beneficiaire
            return_context.COUVERTURE.BENEFICIAIRE.Nir.Cle = cle_NIR_Beneficiaire

            ' Turns Nothing into "" so the Length test below cannot throw.
            If date_Certification_NIR = vbNullString Then
                date_Certification_NIR = ""
            End If

            If date_Certification_NIR.Length = 0 Then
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
            interface_entree_generale_librairie.Log(erreur)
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
        dDate = Convert.ToDateTime(sDate)
        ' For example, issued at 10:00:00, the assertion stays valid until 11:00:00.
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

End Module
End Namespace
