' Connects the practice software to the national shared medical record (DMP) and keeps the local
' identity (INS) status that this connection depends on. Settings come from three places: the
' `parametres` table of the DMP database, the ini section read by getDMPParameter, and a remote
' parameter list that Initialize refreshes. The patient selectors load identity fields from the
' practice database into shared globals. recupererINSC and fillStandardFields then copy those
' globals into a service object, and initialiserEnvoiDocument, getDocumentDmpPatient and the list
' functions return or use that configured object. After a successful send,
' envoyerDocumentCDADansDMP records the instance in `Elements_Dmp`, and verifierDocumentBdd and
' InitializeXDSService read it back later. Initialize must run before the parameter-dependent
' fields hold their stored values, and a patient must be selected before any service is built.
Option Compare Text

Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports DMPLibrary.ServicesDMP.BaseService
Imports DMPLibrary.ServicesDMP.Alimentation
Imports DMPLibrary.ServicesDMP.VerifierPatient
Imports system.io
Imports Teleservices

Public Module dmp
    ''' <summary>
    ''' Two-dimensional table loaded from the sector tab file, filled by Initialize or lazily by
    ''' getCorrespondanceSecteur. Column 1 holds the lookup key and column 2 the code returned for
    ''' it.
    ''' </summary>
    Public correspSecteurActivite As String(,)

    ''' <summary>
    ''' Old-form identifier and its key, written through ByRef by calculer_insc in recupererINSC and
    ''' verifierPatientCourantFunc. fillStandardFields joins the two into patientInsOld.
    ''' </summary>
    Public insc_old As String = ""
    Public cle_insc_old As String = ""
    ''' <summary>
    ''' Identifier read from the qualified StatutIns row by recupererINSC, which clears it when no
    ''' such row exists. fillStandardFields passes it to every service as patientIns.
    ''' </summary>
    Public insc As String = ""
    Public cle_insc As String = ""
    ''' <summary>
    ''' Holds the Boolean result of the most recent calculer_insc call.
    ''' </summary>
    Public calc As Boolean = False
    ''' <summary>
    ''' Filled by Initialize from the INSTANCE_LOGICIEL parameter, with a fallback.
    ''' InitializeXDSService and rechercherPatientCourant read a local of the same name from the ini
    ''' file, so this field does not reach those services.
    ''' </summary>
    Public instanceLogiciel As String = ""
    ''' <summary>
    ''' Set by verifierDocumentBdd to the stored instance re-emitted as ddMMyyHHmmss, or to "" when
    ''' the document is unknown. InitializeXDSService refuses a metadata update while it is "".
    ''' </summary>
    Public ancienneInstanceDocument As String = ""
    ''' <summary>
    ''' Last DMP state read for a local document by verifierDocumentBdd. It starts as NonPresent.
    ''' </summary>
    Public etatDmp As structures_publiques_dmp.etat_dmp = structures_publiques_dmp.etat_dmp.NonPresent
    Public estNouveauPatient As Boolean = False
    ''' <summary>
    ''' Set when the user accepts emergency access in getListeDocumentsDmpPatient. From then on
    ''' fillStandardFields marks every service it fills as EMERGENCY with this reason, and no member
    ''' of this module sets the flag back to False.
    ''' </summary>
    Public mode_bris_de_glace As Boolean = False
    Public raison_bris_de_glace As String = ""
    ''' <summary>
    ''' fillStandardFields copies this to a service only for a minor when minor handling is enabled.
    ''' initialiserEnvoiDocument overrides it with its own argument.
    ''' </summary>
    Public connection_secrete As Boolean = False

    ''' <summary>
    ''' These four fields keep their initial values (18 years, 24 months, both flags off) until
    ''' chargerParametres succeeds in reading them from the parameter table.
    ''' </summary>
    Public gestion_mineurs As Boolean = False
    Public cumul_invisible_patient_masque_ps As Boolean = False
    Public age_majorite As Double = 18
    Public hr_max_mois As Double = 24
    ''' <summary>
    ''' Upper-case country names and capitals from the CSV file, filled by chargePays. estPays
    ''' searches the country list.
    ''' </summary>
    Public listePays As List(Of String)
    Public listeCapitales As List(Of String)
    Public nouveauPatientDansDmp As Boolean = False
    ''' <summary>
    ''' Maps a document type code to its class code. It is loaded on first use from the XML
    ''' correspondence file by whichever of the document functions runs first.
    ''' </summary>
    Public correspTypeDoc As Dictionary(Of String, String) = Nothing
    Public correspVisibilite As Dictionary(Of String, String) = Nothing
    ''' <summary>
    ''' When False, most DMP message boxes are suppressed. rechercherPatientCourant turns it off
    ''' around recupererINSC and turns it back on afterwards.
    ''' </summary>
    Public afficherMessagesDMP As Boolean = True

    Private frmMainLoc As frmMain


    ''' <summary>
    ''' Identification of the calling software, as returned by getLpsInfos and copied into the lps_*
    ''' fields of a service.
    ''' </summary>
    Public Structure lps_infos
        Public lps_oid As String
        Public lps_version As String
        Public lps_homologation As String
    End Structure
    ''' <summary>
    ''' Looks up the CA certificate by subject name in the current user's intermediate-authority
    ''' store. When it is absent, the .cer file is downloaded and added to that store, so the next
    ''' call finds it locally without network access. An empty online name returns Nothing at once.
    ''' If the download also fails, the miss is logged and written to the console, and Nothing is
    ''' returned.
    ''' </summary>
    Public Function getCertificate(nomCertificat As String, nomCertificatEnLigne As String) As X509Certificate2
        If nomCertificatEnLigne = "" Then Return Nothing

        Dim certificate As X509Certificate2 = CertificateUtil.GetCertificateFromStore(StoreName.CertificateAuthority, nomCertificatEnLigne)
        If certificate Is Nothing Then
            certificate = getCertificateURL(ServiceCommon.adresseService("http://igc-sante.esante.gouv.fr/AC/") & nomCertificatEnLigne & ".cer")
            If certificate Is Nothing Then
                Call Log("Certificat 'CN=" & nomCertificatEnLigne & "' non trouvé")
                Console.WriteLine("Certificat 'CN=" & nomCertificatEnLigne & "' non trouvé")
            Else
                ' The store must be opened ReadWrite for Add to succeed. Finally closes it even
                ' when Add throws.
                Dim caStore As New X509Store(StoreName.CertificateAuthority, StoreLocation.CurrentUser)
                Try
                    caStore.Open(OpenFlags.ReadWrite)
                    caStore.Add(certificate)
                Finally
                    caStore.Close()
                End Try
            End If
        End If
        Return certificate
    End Function

    ''' <summary>
    ''' Downloads raw bytes and builds a certificate from them. Any exception, from the network or
    ''' from bytes that are not a certificate, is swallowed and turns into Nothing, which callers
    ''' treat as not found.
    ''' </summary>
    Public Function getCertificateURL(url As String) As X509Certificate2
        Dim certificate As X509Certificate2 = Nothing
        Try
            Dim wclient As New System.Net.WebClient()
            Dim bytes As Byte() = wclient.DownloadData(url)
            If bytes IsNot Nothing Then
                certificate = New X509Certificate2(bytes)
            End If
        Catch ex As Exception
            certificate = Nothing
        End Try
        Return certificate
    End Function

    ''' <summary>
    ''' Fetches the binary userCertificate attribute for the search string through
    ''' CertificateUtil.getDataLDAP. A Nothing byte array gives Nothing, and invalid bytes make the
    ''' X509Certificate2 constructor throw to the caller.
    ''' </summary>
    Public Function getCertificateLDAP_Annuaire(chaineDeRechercheCertificat As String) As X509Certificate2
        Dim certificate As X509Certificate2 = Nothing
        Dim bytes As Byte() = CertificateUtil.getDataLDAP(chaineDeRechercheCertificat, "userCertificate;binary", "annuaire-igc.esante.gouv.fr")
        If bytes IsNot Nothing Then
            certificate = New X509Certificate2(bytes)
        End If
        Return certificate
    End Function

    ''' <summary>
    ''' Key/value read from the `parametres` table. Quotes in the name are doubled so that a name
    ''' containing an apostrophe stays one SQL literal. A missing row gives "", which makes the
    ''' numeric conversions in chargerParametres throw.
    ''' </summary>
    Public Function getValeurParametreDMP(champ As String) As String
        Dim rsqlnew As String
        rsqlnew = "select * from parametres where nom='" & Replace(champ, "'", "''") & "'"
        Dim dynanew As DAO.Recordset = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsqlnew)
        Dim valeur As String = ""
        If Not dynanew.EOF Then valeur = Teleservices.fonctionsCommunes.videsinull(dynanew.Fields("valeur"))
        dynanew.Close()
        Return valeur
    End Function

    ''' <summary>
    ''' Upsert into `parametres`: AddNew with the name when no row matches, otherwise Edit the
    ''' existing row, then write the value. It uses the shared rsql variable, so the previous query
    ''' text is overwritten.
    ''' </summary>
    Public Sub setValeurParametreDMP(champ As String, valeur As String)
        rsql = "select * from parametres where nom='" & Replace(champ, "'", "''") & "'"
        Dim dyna As DAO.Recordset = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
        If (dyna.EOF) Then
            dyna.AddNew()
            dyna.Fields("nom").Value = champ
        Else
            dyna.Edit()
        End If
        dyna.Fields("valeur").Value = valeur
        dyna.Update(1)
        dyna.Close()
    End Sub

    Public Function chargerParametres() As Boolean
        Try
            age_majorite = Convert.ToDouble(getValeurParametreDMP("AGE_MAJORITE"))
            cumul_invisible_patient_masque_ps = IIf(getValeurParametreDMP("CUMUL_INV_PATIENT_MASQUE_PS") = "0", False, True)
            gestion_mineurs = IIf(getValeurParametreDMP("GESTION_MINEURS") = "0", False, True)
            hr_max_mois = Convert.ToDouble(getValeurParametreDMP("HR_MAX_MOIS"))
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Accepts a server certificate only when the framework reports no policy error, so it keeps
    ''' the default validation outcome.
    ''' </summary>
    Public Function ValidateServerCertificate(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Fetches the published parameter list over HTTPS and stores the values of the `param-si-dmp`
    ''' list in `parametres`. The callback is installed on ServicePointManager as well as on the
    ''' request, so it also applies to later requests made in this process. Nothing here catches
    ''' exceptions: a network error, a duplicate parameter code (Dictionary.Add throws) or a missing
    ''' required key propagates to Initialize.
    ''' </summary>
    Public Sub mettreAJourParametres()
        Dim url As String = ServiceCommon.adresseService("https://www.dmp.fr/web/dmp/documents/param-lps")
        Dim request As Net.HttpWebRequest
        Dim response As Net.HttpWebResponse
        System.Net.ServicePointManager.ServerCertificateValidationCallback =
     New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)
        ' Allows TLS 1.0, 1.1 and 1.2 for every later connection made in the process, not only for
        ' this request.
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls Or Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls12
        request = Net.WebRequest.Create(url)
        request.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)
        response = request.GetResponse()
        Dim stream As System.IO.Stream = response.GetResponseStream()
        Dim streamReader As New System.IO.StreamReader(stream)
        Dim xml As String
        Try
            ' The whole body is read before the response is closed in Finally, so XML parsing
            ' starts only after the connection is released.
            xml = streamReader.ReadToEnd()
        Finally
            streamReader.Close()
            response.Close()
        End Try
        With stream
        End With
        Dim Doc As Xml.XmlDocument = New Xml.XmlDocument()
        Doc.LoadXml(xml)
        Dim noeud1 As Xml.XmlNodeList = Doc.ChildNodes
        noeud1 = Doc.DocumentElement.GetElementsByTagName("parameter-list")
        Dim params As Dictionary(Of String, String) = New Dictionary(Of String, String)
        For Each elem As XmlNode In noeud1
            ' The dictionary is shared across lists and emptied per list, so only the codes of the
            ' list being examined are visible when `param-si-dmp` is handled.
            params.Clear()
            Dim code As String = elem.Attributes("code").Value
            For Each elem2 As XmlNode In elem.ChildNodes
                ' Comment nodes carry no code/value attributes and would throw on the attribute
                ' lookup.
                If elem2.NodeType <> XmlNodeType.Comment Then
                    params.Add(elem2.Attributes("code").Value, elem2.Attributes("value").Value)
                End If
            Next
            If (code = "param-si-dmp") Then
                ' The date is stored as dd/MM/yyyy text. Initialize reads it back with
                ' IsDate/CDate, which interpret it with the current culture.
                setValeurParametreDMP("DATE_MAJ_PARAMETRES", DateTime.Now.ToString("dd/MM/yyyy"))
                setValeurParametreDMP("AGE_MAJORITE", params("age-majorite"))
                ' Booleans are stored as 0/1. Under Option Compare Text the "false" test ignores
                ' case, and any other text, including an empty one, stores 1.
                setValeurParametreDMP("CUMUL_INV_PATIENT_MASQUE_PS", IIf(params("cumul-invisible_patient-masque_ps") = "false", 0, 1))
                setValeurParametreDMP("GESTION_MINEURS", IIf(params("fonctions-gestion-mineurs") = "false", 0, 1))
                ' This is the only optional key. If it is absent, the stored HR_MAX_MOIS value
                ' stays as it was.
                If params.ContainsKey("hr-periode-max-mois") Then
                    setValeurParametreDMP("HR_MAX_MOIS", params("hr-periode-max-mois"))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fixed instance value used by Initialize when the parameter table has none.
    ''' </summary>
    Public Function recupererInstanceLogicielDALNERIA() As String
        Return "9999.1"
    End Function

    ''' <summary>
    ''' Startup sequence: sector table, country list, parameter refresh, parameter load, then
    ''' software instance. A missing sector table only shows a message. chargePays throws if its CSV
    ''' file is missing.
    ''' </summary>
    Public Sub Initialize()
        correspSecteurActivite = Teleservices.Structures_publiques_services.teleservices_lib_dmp.chargerTableBase_jv("ASIP-SANTE_X02_20120412.tab")
        If (correspSecteurActivite Is Nothing) Then
            MsgBox("impossible de charger la table ASIP-SANTE_X02_20120412.tab" & vbCrLf & "Vérifiez que les tables du dmp sont bien installées")
        End If

        chargePays()

        ' parametres
        Dim dateMAJParam As String = getValeurParametreDMP("DATE_MAJ_PARAMETRES")
        Dim res As Boolean = True
        ' A refresh is skipped only when a stored date parses and is at most 7 days old. For
        ' example, 3 days gives difference 3 and no download, 8 days forces a download, and a
        ' missing or unparseable date also forces one.
        If (IsDate(dateMAJParam)) Then
            Dim dateParam As Date = CDate(dateMAJParam)
            Dim difference As Long = DateDiff(DateInterval.Day, dateParam, DateTime.Now)
            If (difference <= 7) Then
                res = False
            End If
        End If
        If (res) Then
            mettreAJourParametres()
        End If
        ' If loading fails even after the refresh above, one more download is tried and the second
        ' load result is ignored. The fields then keep whatever the partial load set.
        If Not chargerParametres() Then
            mettreAJourParametres()
            chargerParametres()
        End If

        instanceLogiciel = getValeurParametreDMP("INSTANCE_LOGICIEL")
        If (instanceLogiciel = "") Then
            instanceLogiciel = recupererInstanceLogicielDALNERIA()
        End If
    End Sub

    ''' <summary>
    ''' Reports True when the current patient has no StatutIns row of any status. It also reports
    ''' False when the DMP database is not open, so "no database" and "known patient" look the same
    ''' to callers.
    ''' </summary>
    Public Function estNouveauPatientDansDMP() As Boolean
        If structures_publiques_dmp.dbaseDMP Is Nothing Then Return False

        ' Str puts a leading space before a positive number, and Trim removes it before it goes
        ' into the SQL.
        rsql = "select * from StatutIns where idPatient=" & Trim(Str(patient))

        mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
        If mydyna1.EOF Then
            mydyna1.Close()
            Return True
        Else
            mydyna1.Close()
            Return False
        End If
    End Function

    ''' <summary>
    ''' One entry of the local document list: source table id, row identifier and title.
    ''' </summary>
    Public Structure stListeDocuments
        Public table As String
        Public ident As String
        Public titre As String
    End Structure
    ''' <summary>
    ''' Builds the patient's document list from three tables of the main database, in this order:
    ''' courrier rows, then correspondance rows, then cro rows. Every entry, whichever table it came
    ''' from, gets the courrier table id. Each recordset is a snapshot and is closed before the next
    ''' one opens, because the shared mysnap variable is reused.
    ''' </summary>
    Public Function getListeDocumentsDMP() As List(Of stListeDocuments)

        Dim liste As New List(Of stListeDocuments)
        Dim itemIhm As stListeDocuments

        rsql = "select * from courrier where identifiant=" & Str(patient)
        mysnap = mydb1.OpenRecordset(rsql, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        While Not mysnap.EOF
            itemIhm = New stListeDocuments
            itemIhm.table = structures_publiques_dmp.idTableDocument.courrier 'courrier
            itemIhm.ident = mysnap.Fields("identcourrier").Value
            itemIhm.titre = mysnap.Fields("nom").Value
            liste.Add(itemIhm)
            mysnap.MoveNext()
        End While
        mysnap.Close()

        rsql = "select * from correspondance where identifiant=" & Str(patient)
        mysnap = mydb1.OpenRecordset(rsql, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        While Not mysnap.EOF
            itemIhm = New stListeDocuments
            itemIhm.table = structures_publiques_dmp.idTableDocument.courrier
            itemIhm.ident = mysnap.Fields("identcorrespondance").Value
            itemIhm.titre = mysnap.Fields("nom").Value
            liste.Add(itemIhm)
            mysnap.MoveNext()
        End While
        mysnap.Close()

        rsql = "select * from cro where identifiant=" & Str(patient)
        mysnap = mydb1.OpenRecordset(rsql, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        While Not mysnap.EOF
            itemIhm = New stListeDocuments
            itemIhm.table = structures_publiques_dmp.idTableDocument.courrier
            itemIhm.ident = mysnap.Fields("identcro").Value
            itemIhm.titre = mysnap.Fields("nom").Value
            liste.Add(itemIhm)
            mysnap.MoveNext()
        End While
        mysnap.Close()
        Return liste
    End Function

    ''' <summary>
    ''' Reverse lookup from a DMP instance identifier to the local row index. The first matching row
    ''' wins, and "" means no match.
    ''' </summary>
    Public Function getIndexDocument(identifiant_dmp As String) As String
        rsql = "select * from Elements_Dmp where identifiant_dmp='" & Replace(identifiant_dmp, "'", "''") & "'"
        mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
        Dim index As String
        If mydyna1.EOF Then
            index = ""
        Else
            index = mydyna1.Fields("index_dans_table").Value
        End If
        mydyna1.Close()
        mydyna1 = Nothing
        Return index
    End Function

    ''' <summary>
    ''' Loads the DMP state and previous instance of one local document from `Elements_Dmp`. With no
    ''' row, the state becomes NonPresent and the previous instance "". It does nothing when the DMP
    ''' database is not open, which leaves the globals from the previous document in place.
    ''' </summary>
    Public Sub verifierDocumentBdd(idTableDocument As typeDocumentDMP, idDocumentDansTable As String)
        If (structures_publiques_dmp.dbaseDMP Is Nothing) Then Exit Sub
        rsql = "select * from Elements_Dmp where id_table=" & Trim(Str(idTableDocument)) & " AND index_dans_table=" & Trim(Str(idDocumentDansTable))
        mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
        If mydyna1.EOF Then
            etatDmp = structures_publiques_dmp.etat_dmp.NonPresent
            ancienneInstanceDocument = ""
        Else
            Dim instanceDocument As String = mydyna1.Fields("identifiant_dmp").Value
            Dim format As String = "yyyyMMddHHmmss"
            Dim dateInstanceDoc As Date
            ' Rows written by updateDocumentsDansBaseDeDonnees use yyyyMMddHHmmss, and older rows
            ' use ddMMyyHHmmss. A failed TryParseExact leaves DateTime.MinValue, which is the
            ' signal to try the other format.
            DateTime.TryParseExact(instanceDocument, format, Nothing, System.Globalization.DateTimeStyles.None, dateInstanceDoc)
            If dateInstanceDoc = DateTime.MinValue Then
                ' format obsolete
                format = "ddMMyyHHmmss"
                DateTime.TryParseExact(instanceDocument, format, Nothing, System.Globalization.DateTimeStyles.None, dateInstanceDoc)
            End If
            If dateInstanceDoc = DateTime.MinValue Then
                ancienneInstanceDocument = ""
            Else
                ' Both formats are re-emitted as ddMMyyHHmmss. For example, a 14-digit
                ' yyyyMMddHHmmss value becomes 12 characters with a two-digit year, and
                ' InitializeXDSService then strips one leading zero from it.
                ancienneInstanceDocument = dateInstanceDoc.ToString("ddMMyyHHmmss") ' ancien format (donne par le framework)
            End If
            etatDmp = CInt(mydyna1.Fields("etat_document_dmp").Value)
        End If
        mydyna1.Close()
    End Sub

    ''' <summary>
    ''' Maps an activity sector code to its class code by a linear scan of column 1, returning
    ''' column 2 of the first match. Under Option Compare Text the match ignores case. A failed
    ''' table load or no match gives "", and fillStandardFields replaces that with SA07.
    ''' </summary>
    Public Function getCorrespondanceSecteur(type As String) As String
        Try
            If (correspSecteurActivite Is Nothing) Then
                correspSecteurActivite = Teleservices.Structures_publiques_services.teleservices_lib_dmp.chargerTableBase_jv("ASIP-SANTE_X02_20120412.tab")
                If (correspSecteurActivite Is Nothing) Then
                    MsgBox("impossible de charger la table ASIP-SANTE_X02_20120412.tab" & vbCrLf & "Vérifiez que les tables du dmp sont bien installées")
                    Return ""
                End If
            End If
        Catch ex As Exception
            Return ""
        End Try

        For i = 0 To correspSecteurActivite.GetLength(0) - 1
            If (type = correspSecteurActivite(i, 1)) Then
                Return correspSecteurActivite(i, 2)
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Reads an XML value-set file from the tables folder into a dictionary. A ConceptList maps
    ''' each Concept code to its displayName. A MappedConceptList maps the first Concept code of
    ''' each MappedConcept to the code of a later Concept: Concept A then Concept B gives A→B, and
    ''' with three or more Concepts the last one wins. A code repeated anywhere in the file makes
    ''' Dictionary.Add throw, and a missing attribute throws NullReferenceException. Both propagate
    ''' to the caller.
    ''' </summary>
    Public Function chargerTableMap_xml(ByVal table As String) As Dictionary(Of String, String)
        Dim Doc As Xml.XmlDocument = New Xml.XmlDocument()

        Dim nomFichier As String = Application.StartupPath & "/tables/" & table
        Doc.Load(nomFichier)

        Dim noeud1 As Xml.XmlNodeList = Doc.ChildNodes
        noeud1 = Doc.DocumentElement.GetElementsByTagName("ValueSet")
        Dim res As Dictionary(Of String, String) = New Dictionary(Of String, String)
        For Each elem As XmlNode In noeud1
            For Each elem2 As Xml.XmlNode In elem.ChildNodes
                If elem2.LocalName = "MappedConceptList" Then
                    For Each elem3 As Xml.XmlNode In elem2.ChildNodes
                        If elem3.LocalName = "MappedConcept" Then
                            Dim code As String = ""
                            Dim displayName As String = ""
                            For Each elem4 As Xml.XmlNode In elem3.ChildNodes
                                If elem4.LocalName = "Concept" Then
                                    If (code = "") Then code = elem4.Attributes("code").Value Else displayName = elem4.Attributes("code").Value
                                End If
                            Next
                            res.Add(code, displayName)
                        End If
                    Next
                ElseIf elem2.LocalName = "ConceptList" Then
                    For Each elem3 As Xml.XmlNode In elem2.ChildNodes
                        If elem3.LocalName = "Concept" Then
                            res.Add(elem3.Attributes("code").Value, elem3.Attributes("displayName").Value)
                        End If
                    Next
                End If
            Next
        Next
        Return res
    End Function

    ''' <summary>
    ''' Assigns fixed insc/cle_insc pairs to a fixed set of patient numbers and returns True only
    ''' for those. Any other patient number leaves both globals unchanged and returns False.
    ''' Patients 146 and 147 receive the same pairs as 119 and 120.
    ''' </summary>
    Public Function calcCNDA() As Boolean
        Dim resultat As Boolean = False
        If patient = 119 Then
            resultat = True
            insc = "07538871865883346901"
            cle_insc = "72"
        ElseIf patient = 120 Then
            resultat = True
            insc = "03611766331705870754"
            cle_insc = "82"
        ElseIf patient = 121 Then
            resultat = True
            insc = "12661703331509974137"
            cle_insc = "60"
        ElseIf patient = 122 Then
            resultat = True
            insc = "12091075818395984578"
            cle_insc = "15"
        ElseIf patient = 123 Then
            resultat = True
            insc = "15490960996517834394"
            cle_insc = "05"

        ElseIf patient = 129 Then
            resultat = True
            insc = "07407240933027017018"
            cle_insc = "06"
        ElseIf patient = 130 Then
            resultat = True
            insc = "12172931466906105854"
            cle_insc = "48"
        ElseIf patient = 131 Then
            resultat = True
            insc = "14188788679344202566"
            cle_insc = "67"
        ElseIf patient = 132 Then
            resultat = True
            insc = "02651549376595292322"
            cle_insc = "12"
        ElseIf patient = 133 Then
            resultat = True
            insc = "01052879414881769726"
            cle_insc = "20"
        ElseIf patient = 134 Then
            resultat = True
            insc = "08030092357249037117"
            cle_insc = "22"
        ElseIf patient = 135 Then
            resultat = True
            insc = "02160207034118451324"
            cle_insc = "63"
        ElseIf patient = 136 Then
            resultat = True
            insc = "09882048260051329281"
            cle_insc = "82"
        ElseIf patient = 137 Then
            resultat = True
            insc = "04043123649780449456"
            cle_insc = "79"
        ElseIf patient = 138 Then
            resultat = True
            insc = "13253782846052249017"
            cle_insc = "40"
        ElseIf patient = 139 Then
            resultat = True
            insc = "14860935468299806172"
            cle_insc = "88"
        ElseIf patient = 140 Then
            resultat = True
            insc = "12282273058154802272"
            cle_insc = "39"
        ElseIf patient = 141 Then
            resultat = True
            insc = "12843934748050475453"
            cle_insc = "76"
        ElseIf patient = 142 Then
            resultat = True
            insc = "05045924523830930731"
            cle_insc = "71"
        ElseIf patient = 144 Then
            resultat = True
            insc = "15780604022215139381"
            cle_insc = "55"

        ElseIf patient = 146 Then
            resultat = True
            insc = "07538871865883346901"
            cle_insc = "72"
        ElseIf patient = 147 Then
            resultat = True
            insc = "03611766331705870754"
            cle_insc = "82"

        End If
        Return resultat
    End Function
    ''' <summary>
    ''' Copies the identity of one patient_data row into the shared patient globals used by
    ''' fillStandardFields. When no row matches, it returns at once and all globals keep the
    ''' previous patient's values.
    ''' </summary>
    Public Sub selectionnerPatientDeBaseTeltarex(identpatient As Integer)

        rsql = "select * from patient_data where num=" & Str(identpatient)
        mysnap = mydb1.OpenRecordset(rsql, DAO.RecordsetTypeEnum.dbOpenSnapshot)

        If mysnap.EOF Then Exit Sub
        mysnap.MoveFirst()

        Dim numDossier As String
        If CStr(identpatient) <> "T" Then
            nom = mysnap.Fields("nom").Value
            nomNaissance = Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("nom_fille"))
            prenom = mysnap.Fields("prenom").Value
            nir = mysnap.Fields("num_ss").Value
            nir = nir.Replace(" ", "")
            Call Log("selectionnerPatientDMP : " & identpatient & vbCrLf &
                     "trouve patient : " & vbCrLf &
                     "nom : " & nom & vbCrLf &
                     "prenom : " & prenom & vbCrLf &
                     "nir : " & nir)
            ' The twin rank is always forced to 1 here, because this record layout is not read for
            ' it.
            rang_gemellaire = "1"

            If (rang_gemellaire = "") Then rang_gemellaire = "1"

            Try
                sexe = Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("sexe"))
                ' The field text is compared with the numeric cases, so it is converted to a
                ' number: codes 1 and 4 give "M" and every other number gives "F". Non-numeric
                ' text makes the conversion throw, the exception is swallowed, and sexe keeps the
                ' raw field text.
                Select Case sexe
                    Case 1, 4
                        sexe = "M"
                    Case Else
                        sexe = "F"
                End Select
            Catch ex As Exception
            End Try
            If IsDBNull(mysnap.Fields("date_nais").Value) Then
                date_naissance = ""
            Else
                date_naissance = mysnap.Fields("date_nais").Value
            End If

            numDossier = Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("num"))
            ' The mobile number is searched in adr2, then tel_pers, then tel_buro, with Chr(2) and
            ' spaces removed each time. A fallback runs only when the previous source is empty, so
            ' a landline found in adr2 blocks the fallbacks and is then cleared below.
            telMobile = Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("adr2")))
            telMobile = telMobile.Replace(Chr(2), "")
            telMobile = telMobile.Replace(" ", "")
            If telMobile.Length = 0 Then
                telMobile = Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("tel_pers")))
                telMobile = telMobile.Replace(Chr(2), "")
                telMobile = telMobile.Replace(" ", "")
            End If

            If telMobile.Length = 0 Then
                telMobile = Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("tel_buro")))
                telMobile = telMobile.Replace(Chr(2), "")
                telMobile = telMobile.Replace(" ", "")
            End If
            ' A number is kept only if it starts with 06, 07, +336 or +337 and has at most 10
            ' characters. A 10-digit number beginning 06 is kept, but "+336" followed by eight
            ' digits is 12 characters long and is cleared.
            If (Left(telMobile, 2) <> "06" And Left(telMobile, 2) <> "07" And Left(telMobile, 4) <> "+336" And Left(telMobile, 4) <> "+337") Then
                telMobile = ""
            End If
            If (telMobile.Length > 10) Then
                telMobile = ""
            End If
            email = Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("mail")))
            If (email.Length > 64) Then email = ""

            Dim adresse As String
            adresse = Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("adr_rue"))
            Try
                ' The street field is split on line feeds, with carriage returns removed. A blank
                ' first line is skipped, and the next two lines become the two address lines, each
                ' cut to 38 characters.
                Dim adr_splitted() As String = adresse.Split(vbLf)
                For i As Integer = 0 To adr_splitted.Length - 1
                    adr_splitted(i) = adr_splitted(i).Replace(vbCr, "")
                Next

                If (adr_splitted.Length > 0) Then
                    Dim n As Integer = 0
                    If (Trim(adr_splitted(0)).Length = 0) Then n = 1
                    If (n < adr_splitted.Length) Then
                        adresseLigne1 = Left(Trim(adr_splitted(n)), 38)
                        If (adr_splitted.Length > n + 1) Then
                            adresseLigne2 = Left(Trim(adr_splitted(n + 1)), 38)
                        End If
                    Else
                        adresseLigne1 = ""
                        adresseLigne2 = ""
                    End If
                Else
                    adresseLigne1 = ""
                    adresseLigne2 = ""
                End If
            Catch ex As Exception
                adresseLigne1 = ""
                adresseLigne2 = ""
            End Try

            codePostal = Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("cp")))

            ' A postal code longer than 5 characters is dropped rather than truncated.
            If codePostal.Length > 5 Then codePostal = ""

            ville = Left(Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("ville"))), 38)
            ' The country is taken from the birth-country field. Unlike the other selector, it is
            ' not checked against the country list.
            pays = Left(Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("pays_nais"))), 38)
        Else
            nom = "TEST"
            prenom = "TEST"
            numDossier = "12345"
        End If

    End Sub

    ''' <summary>
    ''' Loads the country/capital CSV. The file is decoded as UTF-8 when it starts with a UTF-8 BOM,
    ''' otherwise as ISO-8859-1. No return value is ever set, so callers get False, and an empty
    ''' file throws on buf(0).
    ''' </summary>
    Public Function chargePays() As Boolean
        Dim fstream As System.IO.FileStream = System.IO.File.Open(Application.StartupPath & "/tables/listePaysCapitales.csv", System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim buf As Byte() = Teleservices.StreamUtil.getBytesFromStream(fstream)
        fstream.Close()

        Dim contenu As String
        If buf(0) = &HEF And buf(1) = &HBB And buf(2) = &HBF Then
            contenu = System.Text.Encoding.UTF8.GetString(buf, 3, buf.Length - 3)
        Else
            Dim enc = System.Text.Encoding.GetEncoding("iso8859-1")
            contenu = enc.GetString(buf)
        End If

        listePays = New List(Of String)
        listeCapitales = New List(Of String)

        Dim sep As Char
        sep = vbLf
        Dim lignesPays() As String = contenu.Split(sep)
        For i As Integer = 0 To lignesPays.Length - 1
            sep = ";"
            ' Columns alternate country;capital;country;capital on each line. Even indexes are
            ' countries and odd indexes are capitals.
            Dim colonnes() As String = lignesPays(i).Replace(vbCr, "").Split(sep)
            For j As Integer = 0 To colonnes.Length - 1
                If j Mod 2 = 0 Then
                    If (colonnes(j).Length > 0) Then
                        Dim elem As String = colonnes(j)
                        ' The last space-separated word of a country name is dropped when there is
                        ' more than one word: "A B C" becomes "A B", while a single word is kept
                        ' whole.
                        Dim espaces() As String = elem.Split(" ")
                        elem = ""
                        For k As Integer = 0 To espaces.Length - 1
                            If k <= espaces.Length - 2 Or espaces.Length = 1 Then
                                If (k > 0) Then elem = elem & " "
                                elem = elem & espaces(k)
                            End If
                        Next
                        listePays.Add(elem.ToUpper)
                    Else
                        ' Changing the For variable skips the capital paired with an empty
                        ' country, so the two lists stay aligned.
                        j += 1
                    End If
                Else
                    listeCapitales.Add(colonnes(j).ToUpper)
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' List.Contains uses ordinal equality, which Option Compare Text does not affect, and the list
    ''' holds upper-case names. Only an exact upper-case name matches.
    ''' </summary>
    Public Function estPays(str As String) As Boolean
        If listePays.Contains(str) Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Variant of the patient selector for the other database layout. It relies on
    ''' chercher_nom_patient having left the patient's row in the shared mysnap. It returns False
    ''' when no row is available or when any exception occurs, and True once the globals are filled.
    ''' </summary>
    Public Function selectionnerPatientDeBaseFM_TC(identpatient As Integer) As Boolean
        Try
            Call chercher_nom_patient(identpatient)
            If mysnap Is Nothing Then Return False
            If mysnap.EOF Then Return False
            Dim numDossier As String
            If CStr(identpatient) <> "T" Then
                nom = mysnap.Fields("nom").Value
                nomNaissance = Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("nomjf"))
                prenom = mysnap.Fields("prenom").Value
                nir = mysnap.Fields("secu").Value
                nir = nir.Replace(" ", "")
                rang_gemellaire = Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("ranggem"))

                If (rang_gemellaire = "") Then rang_gemellaire = "1"

                Try
                    sexe = mysnap.Fields("sexe").Value
                    ' Under Option Compare Text, "h" is also mapped to "M".
                    If sexe = "H" Then sexe = "M"
                Catch ex As Exception
                End Try
                If IsDBNull(mysnap.Fields("dnaiss").Value) Then
                    date_naissance = ""
                Else
                    date_naissance = mysnap.Fields("dnaiss").Value
                End If
                ' An empty file number falls back to the patient identifier left-padded with zeros
                ' to 7 characters: 42 becomes "0000042".
                If Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("numdossier")) <> "" Then
                    numDossier = mysnap.Fields("numdossier").Value
                Else
                    numDossier = Convert.ToString(mysnap.Fields("identifiant").Value).PadLeft(7, "0")
                End If
                telMobile = Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("telp")))
                telMobile = telMobile.Replace(" ", "")
                ' If telp is empty or lacks a mobile prefix, tel is used instead. The fallback
                ' gets no prefix check, only space removal and the 10-character limit.
                If telMobile.Length = 0 Then
                    telMobile = Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("tel")))
                ElseIf (Left(telMobile, 2) <> "06" And Left(telMobile, 2) <> "07" And Left(telMobile, 4) <> "+336" And Left(telMobile, 4) <> "+337") Then
                    telMobile = Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("tel")))
                End If
                telMobile = telMobile.Replace(" ", "")
                If (telMobile.Length > 10) Then
                    telMobile = ""
                End If
                email = Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("telsup4")))
                If (email.Length > 64) Then email = ""

                Dim adresse = Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("adresse"))
                Dim adr_splitted() As String = adresse.Split(vbLf)
                For i As Integer = 0 To adr_splitted.Length - 1
                    adr_splitted(i) = adr_splitted(i).Replace(vbCr, "").Trim
                Next
                If adr_splitted(0).Length > 0 Or adr_splitted.Length > 1 Then
                    Dim n As Integer = 0
                    If (Trim(adr_splitted(0)).Length = 0) Then n = 1
                    adresseLigne1 = Left(Trim(adr_splitted(n)), 38)
                    If (adr_splitted.Length > n + 1) Then
                        adresseLigne2 = Left(Trim(adr_splitted(n + 1)), 38)
                    End If
                Else
                    adresseLigne1 = ""
                    adresseLigne2 = ""
                End If

                codePostal = Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("cp")))

                If codePostal.Length > 5 Then codePostal = ""

                ville = Left(Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("ville"))), 38)
                pays = Left(Trim(Teleservices.fonctionsCommunes.videsinull(mysnap.Fields("lnaiss"))), 38)
                ' Countries are kept only when estPays finds them. Because that match is
                ' case-sensitive, a birthplace stored in mixed case is cleared.
                If Not estPays(pays) Then pays = ""
            Else
                nom = "TEST"
                prenom = "TEST"
                numDossier = "12345"
            End If
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Checks the current patient and then either demotes or confirms the qualified StatutIns row.
    ''' When verifierPatientCourant fails, that row falls back to ProvisoireAssure, insc is cleared
    ''' and False is returned. On success, the identifier it returns is split at '^' and, after an
    ''' optional confirmation when a qualified row already exists, used to compute the old-form INS.
    ''' </summary>
    Public Function verifierPatientCourantFunc(nirIndividu As String) As Boolean

        rsql = "select * from StatutIns where idPatient=" & Trim(Str(patient)) & " and StatutIns = 1"
        mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
        Dim inscrit As String = ""
        If (Not verifierPatientCourant(nirIndividu, inscrit)) Then
            If Not mydyna1.EOF Then
                mydyna1.Edit()
                mydyna1.Fields("StatutIns").Value = Structures_publiques_services.statutIdentite.ProvisoireAssure
                mydyna1.Update(1)
            End If
            insc = ""
            cle_insc = ""
            If (afficherMessagesDMP) Then
                MessageBox.Show("Patient introuvable dans le DMP, verifiez les informations du patient avant d'envoyer des documents sur le DMP" + vbCrLf + "Nir patient : " + nir + vbCrLf + "Date de Naissance patient : " + date_naissance + vbCrLf + "Rang de naissance : " + rang_gemellaire)
            End If
            mydyna1.Close()
            Return False
        Else
            If (inscrit.Length = 0) Then
                mydyna1.Close()
                Return True
            Else
                If Not mydyna1.EOF Then
                    If (afficherMessagesDMP) Then
                        ' Answering No, or having messages turned off, returns True without
                        ' recomputing, so the existing INS is kept.
                        Dim rep = MessageBox.Show("Attention un ins different existe déjà pour ce patient, confirmez vous la creation d'un nouvel ins ?", "", MessageBoxButtons.YesNo)
                        If rep = DialogResult.No Then
                            mydyna1.Close()
                            Return True
                        End If
                    Else
                        mydyna1.Close()
                        Return True
                    End If

                End If

                inscrit = inscrit.Split("^")(0)
                If (inscrit.Length > 2) Then
                    ' A dd/MM/yyyy birth date is reordered as yyMMdd, using only the last two
                    ' digits of the year. A date shorter than 10 characters throws here.
                    Dim datenaiss As String = date_naissance.Substring(8, 2) & date_naissance.Substring(3, 2) & date_naissance.Substring(0, 2)
                    insc_old = ""
                    cle_insc_old = ""
                    ' The last two characters of the identifier are passed as its key and the rest
                    ' as the number. The results land in insc_old and cle_insc_old through ByRef.
                    calc = Global.DMP.insc.calculer_insc(prenom, inscrit.Substring(0, inscrit.Length - 2), inscrit.Substring(inscrit.Length - 2, 2), datenaiss, insc_old, cle_insc_old)
                End If
                nouveauPatientDansDmp = True
                mydyna1.Close()
                Return True
            End If
        End If

    End Function
    ''' <summary>
    ''' Reads the qualified (StatutIns = 1) row. A non-empty NirIndividu sets insc and nir. An empty
    ''' one demotes the row to ProvisoireAssure, but the method still returns True and insc keeps
    ''' its previous value. With no qualified row, insc is cleared and False is returned. In every
    ''' case, the old-form INS is then recomputed from nir when it has more than 2 characters.
    ''' </summary>
    Public Function recupererINSC() As Boolean
        Dim res As Boolean = True
        If (structures_publiques_dmp.dbaseDMP Is Nothing) Then
            MessageBox.Show("Base DMP non définie ou introuvable")
            Return False
        End If

        rsql = "Select * from StatutIns where idPatient=" & Trim(Str(patient)) & " And StatutIns = 1"
        Dim dyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
        Dim insqualifie As Boolean = False
        Dim identiteRecuperee As Boolean = False
        If Not dyna1.EOF Then
            If (Teleservices.fonctionsCommunes.videsinull(dyna1.Fields("NirIndividu")).Length > 0) Then
                insqualifie = True
                insc = Teleservices.fonctionsCommunes.videsinull(dyna1.Fields("insC"))
                nir = dyna1.Fields("NirIndividu").Value
            Else
                dyna1.Edit()
                dyna1.Fields("StatutIns").Value = Structures_publiques_services.statutIdentite.ProvisoireAssure
                dyna1.Update()
            End If
        Else
            If (afficherMessagesDMP) Then

            End If
            insc = ""
            res = False
        End If
        dyna1.Close()


        If (Teleservices.fonctionsCommunes.videsinothing(nir).Length > 2) Then
            Dim datenaiss As String = ""
            ' The birth date is used only when it has exactly 10 characters (dd/MM/yyyy).
            ' Otherwise an empty date is passed to calculer_insc.
            If Not date_naissance Is Nothing AndAlso date_naissance.Length = 10 Then
                datenaiss = date_naissance.Substring(8, 2) & date_naissance.Substring(3, 2) & date_naissance.Substring(0, 2)
            End If
            insc_old = ""
            cle_insc_old = ""
            calc = Global.DMP.insc.calculer_insc(prenom, nir.Substring(0, nir.Length - 2), nir.Substring(nir.Length - 2, 2), datenaiss, insc_old, cle_insc_old)

        End If

        Return res
    End Function
    ''' <summary>
    ''' Reads a key from the DMP section of the ini file into a 255-space buffer. The API writes the
    ''' value followed by a null character, Trim removes the untouched trailing spaces, and the
    ''' final Left drops the null. For example, "abc" becomes "abc". A missing key yields "" through
    ''' the same path, because the default "" leaves only the null.
    ''' </summary>
    Public Function getDMPParameter(parameter As String) As String
        Dim chaine As String = Space(255)
        x = GetPrivateProfileString(structures_publiques_dmp.appnameiniDMP, parameter, "", chaine, 254, Vitale_declaration.Filenameini)
        Dim str_retour As String = Trim(chaine)
        Return Left(str_retour, Len(str_retour) - 1)
    End Function

    ''' <summary>
    ''' Counterpart of getDMPParameter, writing the value into the same ini section and file.
    ''' </summary>
    Public Sub setDMPParameter(parameter As String, value As String)
        Call WritePrivateProfileString(structures_publiques_dmp.appnameiniDMP, parameter, value, Vitale_declaration.Filenameini)
    End Sub

    ''' <summary>
    ''' Returns the identification triple for the software name. In debug mode, the first recognised
    ''' name gets one set and any other name gets the second set. Otherwise only the two recognised
    ''' names get values, and an unknown name returns a structure whose fields are all Nothing.
    ''' </summary>
    Public Function getLpsInfos(lps_nom As String) As lps_infos
        Dim ret As lps_infos = New lps_infos
        If (DMPLibrary.ServicesDMP.BaseService.debugMode = True) Then
            If (lps_nom = "IXRANIX") Then
                ret.lps_oid = "LPS_OID_PLACEHOLDER_1"
                ret.lps_version = "9.04"
                ret.lps_homologation = "HOMOLOGATION_PLACEHOLDER_1"
            Else
                ret.lps_oid = "LPS_OID_PLACEHOLDER_2"
                ret.lps_version = "9.04"
                ret.lps_homologation = "HOMOLOGATION_PLACEHOLDER_2"
            End If
        Else
            If (lps_nom = "IXRANIX") Then
                ret.lps_oid = "LPS_OID_PLACEHOLDER_1"
                ret.lps_version = "9.04"
                ret.lps_homologation = "HOMOLOGATION_PLACEHOLDER_3"
            ElseIf (lps_nom = "TELTAREX") Then
                ret.lps_oid = "LPS_OID_PLACEHOLDER_2"
                ret.lps_version = "9.04"
                ret.lps_homologation = "HOMOLOGATION_PLACEHOLDER_4"
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Fills the fields shared by every DMP call from three sources: the card situation, the ini
    ''' file and the current patient globals. A failure while reading the card, such as no card
    ''' having been read, is swallowed and leaves those values empty, so the ini overrides and
    ''' defaults below decide the result.
    ''' </summary>
    Public Sub fillStandardFields(ByVal service As DMPLibrary.ServicesDMP.BaseService)
        Dim code_specialite As String = ""
        Dim identifiant_structure As String = ""
        Dim secteurActiviteRPPS As String = ""
        Dim nomStructure As String = ""
        Dim savoirFaireRPPS As String = ""
        Try
            code_specialite = Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(Teleservices.structures_publiques_cps.CPS_CODE_SPECIALITE)
            identifiant_structure = Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(Teleservices.structures_publiques_cps.CPS_TYPE_IDENT_STRUCTURE) & Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(Teleservices.structures_publiques_cps.CPS_IDENT_STRUCTURE)
            secteurActiviteRPPS = Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(Teleservices.structures_publiques_cps.CPS_SECTEUR_ACTIVITE)
            nomStructure = Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(Teleservices.structures_publiques_cps.CPS_RAISON_SOCIALE_STRUCTURE)
            savoirFaireRPPS = getDMPParameter("savoirFaireRPPS")
        Catch ex As Exception
        End Try
        ' The names cross over between sources: the ini key industryClassCode feeds
        ' service.industryClassCode through typeActivite, the ini key typeActivite feeds
        ' service.typeActivite through typeModeExercice, and the sector correspondence feeds
        ' secteurActiviteRPPS.
        Dim profession As String = getDMPParameter("profession")
        Dim industryClassCode As String = getCorrespondanceSecteur(secteurActiviteRPPS)
        If (industryClassCode Is Nothing) Then industryClassCode = "SA07"
        If (industryClassCode.Length = 0) Then industryClassCode = "SA07"
        Dim typeActivite As String = getDMPParameter("industryClassCode")

        Dim typeModeExercice As String = getDMPParameter("typeActivite")
        Dim nomUtilisateur As String = getDMPParameter("nomUtilisateur")
        Dim prenomUtilisateur As String = getDMPParameter("prenomUtilisateur")

        ' When the ini value is empty, the default follows the sector: SA07 gives AMBULATOIRE and
        ' any other sector gives ETABLISSEMENT. The exercise mode defaults to "04".
        If (typeActivite.Length = 0) Then
            If (industryClassCode = "SA07") Then typeActivite = "AMBULATOIRE" Else typeActivite = "ETABLISSEMENT"
        End If
        If (typeModeExercice.Length = 0) Then
            typeModeExercice = "04"
        End If

        service.nom_Famille = nomNaissance
        service.nom_Usuel = nom
        service.prenom_Beneficiaire = prenom
        service.sexePatient = sexe
        service.rang = rang_gemellaire
        service.patientIns = insc
        service.patientInsOld = insc_old & cle_insc_old
        service.NIR_Assure = nir
        service.code_specialite = code_specialite
        service.identifiant_structure = identifiant_structure
        Dim idStructure As String = getDMPParameter("identifiant_structure")
        ' A non-empty structure identifier in the ini file replaces the one built from the card.
        If (idStructure.Length > 0) Then service.identifiant_structure = idStructure
        service.profession = profession
        service.secteurActiviteRPPS = industryClassCode
        service.savoirFaireRPPS = savoirFaireRPPS
        service.nomStructure = nomStructure
        service.industryClassCode = typeActivite
        service.typeActivite = typeModeExercice
        If (IsDate(structures_publiques_dmp.date_naissance)) Then
            ' The age is counted as whole years of month boundaries crossed. For example, 215
            ' months gives Floor(17.9) = 17, which is a minor under the default majority of 18.
            ' The secret connection applies only to minors and only when minor handling is on, and
            ' every other case forces it off.
            Dim dif As Long = DateDiff(DateInterval.Month, CDate(structures_publiques_dmp.date_naissance), DateTime.Now)
            Dim age As Long = Math.Floor(dif / 12)
            If (age < age_majorite And gestion_mineurs) Then
                service.connexionSecrete = connection_secrete
            Else
                service.connexionSecrete = False
            End If
        Else
            service.connexionSecrete = False
        End If
        service.nom_Patronymique_medecin = nomUtilisateur
        service.prenom_Usuel_medecin = prenomUtilisateur

        Dim lps_nom As String = getDMPParameter("lps_nom")
        service.lps_nom = lps_nom

        Dim infos As lps_infos = getLpsInfos(lps_nom)
        service.lps_oid = infos.lps_oid
        service.lps_version = infos.lps_version
        service.lps_homologation = infos.lps_homologation

        ' Once emergency access has been granted, each service filled afterwards carries EMERGENCY
        ' and the recorded reason. A caller may override them afterwards, as
        ' initialiserEnvoiDocument does.
        If (mode_bris_de_glace = True) Then
            service.purposeOfUseDMP = DMPLibrary.VIHF.tPurposeOfUse.EMERGENCY
            service.modeAccesRaison = raison_bris_de_glace
        End If
    End Sub

    ''' <summary>
    ''' Returns the stored uuid of the local document named by the ini keys, but only when its row
    ''' is in state 1 or 2. Missing ini keys, a missing row or any other state leave the uuid "".
    ''' </summary>
    Public Function getInfosDocumentLocal() As DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos
        Dim document As DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos = New DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos
        document.uuid = ""
        Dim idTableDocument As String = getDMPParameter("idTableDocument")
        Dim idDocumentDansTable As String = getDMPParameter("idDocumentDansTable")

        If (idTableDocument.Length = 0 Or idDocumentDansTable.Length = 0) Then
            Return document
        End If

        rsql = "select * from Elements_Dmp where id_table=" & Trim(Str(idTableDocument)) & " AND index_dans_table=" & Trim(Str(idDocumentDansTable))
        mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
        If Not mydyna1.EOF Then
            If (mydyna1.Fields("etat_document_dmp").Value = 1 Or mydyna1.Fields("etat_document_dmp").Value = 2) Then
                document.uuid = Teleservices.fonctionsCommunes.videsinull(mydyna1.Fields("uuid"))
            End If
        End If
        mydyna1.Close()
        Return document
    End Function

    ''' <summary>
    ''' Writes the uuid onto the `Elements_Dmp` row named by the ini keys. It does nothing when the
    ''' row is missing, so it has to run after updateDocumentsDansBaseDeDonnees, which creates that
    ''' row.
    ''' </summary>
    Private Sub updateUUIDDansBaseDeDonnees(uuid As String)
        Dim idTableDocument As String = getDMPParameter("idTableDocument")
        Dim idDocumentDansTable As String = getDMPParameter("idDocumentDansTable")

        rsql = "select * from Elements_Dmp where id_table=" & Trim(Str(idTableDocument)) & " AND index_dans_table=" & Trim(Str(idDocumentDansTable))
        mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
        If Not mydyna1.EOF Then
            mydyna1.Edit()
            mydyna1.Fields("uuid").Value = uuid
            mydyna1.Update(1)
        End If
        mydyna1.Close()
    End Sub


    Public Function envoyerFichierDansDMP(codeTypeDoc As String, cim10 As DMPLibrary.VIHF.Role, connectionSecrete As Boolean, visiblePatient As Boolean, visiblePraticiens As Boolean, cacherAuxRep As Boolean, purposeOfUse As DMPLibrary.VIHF.tPurposeOfUse, raisonBrisDeGlace As String) As DMPLibrary.ServicesDMP.tErreursDMP
        Dim resultat As New DMPLibrary.ServicesDMP.tErreursDMP
        Return resultat
    End Function


    ''' <summary>
    ''' Builds the upload service without sending anything. It returns Nothing when nir is Nothing,
    ''' when recupererINSC fails, or when a non-empty type code is missing from the correspondence
    ''' table. An empty INS together with an empty nir only shows a message and building continues.
    ''' </summary>
    Public Function initialiserEnvoiDocument(instanceID As String, codeTypeDoc As String, cim10 As DMPLibrary.VIHF.Role, connectionSecrete As Boolean, visiblePatient As Boolean, visiblePraticiens As Boolean, Optional cacherAuxRep As Boolean = False, Optional purposeOfUse As DMPLibrary.VIHF.tPurposeOfUse = DMPLibrary.VIHF.tPurposeOfUse.TREATMENT, Optional raisonBrisDeGlace As String = "") As DMPLibrary.ServicesDMP.Alimentation

        If (correspTypeDoc Is Nothing) Then
            correspTypeDoc = chargerTableMap_xml("ASS_X04-CorrespondanceType-Classe-CISIS.xml")
        End If

        If (structures_publiques_dmp.nir Is Nothing) Then
            If (afficherMessagesDMP) Then
                MsgBox("INS patient invalide, le DMP Ne peux pas fonctionner : Nir vide")
            End If
            Return Nothing
        End If
        If (Not recupererINSC()) Then
            If (afficherMessagesDMP) Then
                MsgBox("INS patient invalide, le DMP Ne peux pas fonctionner : INSC vide")
            End If
            Return Nothing
        End If

        If (insc.Length = 0 And structures_publiques_dmp.nir.Length = 0) Then
            MsgBox("INS patient invalide, le DMP Ne peux pas fonctionner")
        End If

        Dim service As DMPLibrary.ServicesDMP.Alimentation = New DMPLibrary.ServicesDMP.Alimentation
        fillStandardFields(service)
        ' The document's author: the practitioner of the card read (type and number of his national identifier).
        Try
            service.ident_medecin_effectuant_acte = Teleservices.structures_publiques_cps.bloc1cps.Fields(Teleservices.structures_publiques_cps.CPS_TYPE_IDENT) & Teleservices.structures_publiques_cps.bloc1cps.Fields(Teleservices.structures_publiques_cps.CPS_NUMERO_IDENT)
        Catch ex As Exception
        End Try

        If (structures_publiques_dmp.date_naissance Is Nothing) Then
            If (afficherMessagesDMP) Then
                MsgBox("date de Naissance Invalide")
            End If
            service.date_Naissance = "200012110000"
        Else
            Try
                ' A dd/MM/yyyy birth date becomes yyyyMMdd followed by "0000". A Nothing or
                ' malformed date uses the fixed fallback value instead.
                Dim dateNaiss As String = structures_publiques_dmp.date_naissance.Substring(6, 4) & structures_publiques_dmp.date_naissance.Substring(3, 2) & structures_publiques_dmp.date_naissance.Substring(0, 2) & "0000"
                service.date_Naissance = dateNaiss
            Catch ex As Exception
                If (afficherMessagesDMP) Then
                    MsgBox("dateNaissInvalide  = " & structures_publiques_dmp.date_naissance)
                End If
                service.date_Naissance = "200012110000"
            End Try
        End If
        service.ancienneInstanceDocumentId = ""


        ' With updateMetadonnees False, InitializeXDSService cannot refuse, so its result is not
        ' checked.
        Call InitializeXDSService(service, instanceID, False)
        ' These assignments come after fillStandardFields, so the arguments, whose default is
        ' TREATMENT, replace any emergency mode that fillStandardFields set.
        service.purposeOfUseDMP = purposeOfUse
        service.modeAccesRaison = raisonBrisDeGlace

        Dim classeDocument As String = ""
        If (codeTypeDoc.Length > 0) Then
            If (correspTypeDoc.ContainsKey(codeTypeDoc)) Then
                classeDocument = correspTypeDoc(codeTypeDoc)
            Else
                If (afficherMessagesDMP) Then
                    MsgBox("Type Doc Introuvable")
                End If
                Return Nothing
            End If
        End If

        Dim visibiliteDocument As String = ""
        ' visibilité document
        If Not visiblePatient Then
            visibiliteDocument = "INVISIBLE_PATIENT"
            If Not visiblePraticiens Then
                visibiliteDocument &= ","
            End If
        End If
        If Not visiblePraticiens Then
            visibiliteDocument &= "MASQUE_PS"
        End If
        If (cacherAuxRep) Then
            If (Not visiblePatient Or Not visiblePraticiens) Then
                visibiliteDocument &= ","
            End If
            visibiliteDocument &= "INVISIBLE_REPRESENTANTS_LEGAUX"
        End If
        ' The argument replaces the minor-based value computed in fillStandardFields.
        service.connexionSecrete = connectionSecrete

        If (visibiliteDocument.Length > 0) Then
            service.visibiliteDocument = visibiliteDocument.Split(",")
        Else
            service.visibiliteDocument = New String() {}
        End If
        Dim titre As DMPLibrary.VIHF.Role = structures_publiques_generales.getTypeDocFromCode(codeTypeDoc)
        ' A type that the loaded types do not list (SYNTH of the VSM) keeps the title its caller set.
        If titre IsNot Nothing Then setDMPParameter("titreDocument", titre.displayName)
        service.classeDocument = classeDocument

        If (codeTypeDoc.Length > 0) Then
            service.codeTypeDocument = codeTypeDoc
        End If

        If (cim10 Is Nothing) Then
            service.codeMaladieCIM10 = ""
        Else
            ' A code longer than 3 characters without a hyphen gets a dot after the third
            ' character, and only the fourth character is kept: "A123" becomes "A12.3", and so
            ' does "A1234". The caller's Role object itself is changed.
            If (cim10.code.Length > 3 And Not cim10.code.Contains("-")) Then
                cim10.code = cim10.code.Substring(0, 3) & "." & cim10.code.Substring(3, 1)
            End If
            service.codeMaladieCIM10 = cim10.code
            service.libelleMaladieCIM10 = cim10.displayName
        End If
        ' The card is used only when a reader is present and at least one card situation is
        ' loaded.
        If Vitale_declaration.pasdelecteur <> 0 OrElse cps_values Is Nothing OrElse cps_values.situcps.Count = 0 Then
            service.useCPS = False
        Else
            service.useCPS = True
        End If


        Return service
    End Function

    ''' <summary>
    ''' Sends the CDA document and records the result locally. A missing INS returns a DMPINSError
    ''' record without contacting the DMP. In test-generation mode the send is skipped and treated
    ''' as DMPOk. Any non-OK result is returned unchanged, with no local update.
    ''' </summary>
    Public Function envoyerDocumentCDADansDMP(ByRef alim As DMPLibrary.ServicesDMP.Alimentation, ByRef documentCDA As System.Xml.XmlDocument, dateActuelle As Date) As DMPLibrary.ServicesDMP.tErreursDMP
        Dim erreurDMP As DMPLibrary.ServicesDMP.tErreursDMP
        If (Not recupererINSC()) Then
            Dim erreur_ins_manquant As DMPLibrary.ServicesDMP.tErreursDMP = New DMPLibrary.ServicesDMP.tErreursDMP
            erreur_ins_manquant.CodeErreur = "DMPINSError"
            erreur_ins_manquant.LibelleErreur = "INS Non Qualifié pour ce Patient"
            Return erreur_ins_manquant
        End If
        Try

            If Structures_publiques_services.modeSansEnvoiPourGenerationDeTest Then
                erreurDMP = New DMPLibrary.ServicesDMP.tErreursDMP
                erreurDMP.CodeErreur = "DMPOk"
            Else
                ' The service receives the time in UTC, while the local row identifier below is
                ' formatted from the same value in local time.
                erreurDMP = alim.lancerService(documentCDA, dateActuelle.ToUniversalTime)
            End If
            If erreurDMP.CodeErreur = "DMPOk" Then
                ' Profession and know-how are stored in the ini file only when it has no value
                ' yet, so a value already there is never replaced.
                If alim.profession.Length > 0 And (getDMPParameter("profession").Length = 0) Then
                    setDMPParameter("profession", alim.profession)
                End If
                If (alim.savoirFaireRPPS.Length > 0 And (getDMPParameter("savoirFaireRPPS").Length = 0)) Then
                    setDMPParameter("savoirFaireRPPS", alim.savoirFaireRPPS)
                End If

                updateDocumentsDansBaseDeDonnees(dateActuelle)
                If (Structures_publiques_services.modeSansEnvoiPourGenerationDeTest) Then
                Else
                    Try

                        ' Failing to read or store the uuid does not turn a successful send into
                        ' an error.
                        Dim uuid As String = alim.getUuidDernierDocument()
                        If (DMPLibrary.ServicesDMP.BaseService.debugMode = True) Then
                            Console.WriteLine("\nuuid document = " & uuid)
                        End If
                        If uuid.Length > 0 Then
                            updateUUIDDansBaseDeDonnees(uuid)
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Else
            End If
            Return erreurDMP
        Catch ex As IO.IOException
            Dim erreur_dmp_base As DMPLibrary.ServicesDMP.tErreursDMP = New DMPLibrary.ServicesDMP.tErreursDMP
            erreur_dmp_base.CodeErreur = "DMPBaseError"
            If (ex.InnerException IsNot Nothing) Then
                erreur_dmp_base.LibelleErreur = ex.Message & " : " & ex.InnerException.Message & "\n" & ex.StackTrace
            Else
                erreur_dmp_base.LibelleErreur = ex.Message & "\n" & ex.StackTrace
            End If
            Return erreur_dmp_base
        End Try
    End Function

    ''' <summary>
    ''' Downloads one document by id and repository with a freshly configured service. It returns
    ''' Nothing when recupererINSC fails or on IOException, and other exceptions propagate.
    ''' </summary>
    Public Function getDocumentDmpPatient(id As String, repositoryId As String) As Byte()

        If (correspTypeDoc Is Nothing) Then
            correspTypeDoc = chargerTableMap_xml("ASS_X04-CorrespondanceType-Classe-CISIS.xml")
        End If

        If (Not recupererINSC()) Then
            Return Nothing
        End If

        If (insc.Length = 0 And structures_publiques_dmp.nir.Length = 0) Then
            MsgBox("INS patient invalide, le DMP Ne peux pas fonctionner")
        End If
        ' The instance id is the current time in ddMMyyHHmmss, and InitializeXDSService strips one
        ' leading zero from it.
        Dim dateActuelle As String = DateTime.Now.ToString("ddMMyyHHmmss")
        Dim service As DMPLibrary.ServicesDMP.Alimentation = New DMPLibrary.ServicesDMP.Alimentation
        fillStandardFields(service)
        ' Alimenter un petit peu les champs standard

        Try
            ' A Nothing birth date throws here and is caught, so the fixed fallback date is used.
            Dim dateNaiss As String = structures_publiques_dmp.date_naissance.Substring(6, 4) & structures_publiques_dmp.date_naissance.Substring(3, 2) & structures_publiques_dmp.date_naissance.Substring(0, 2) & "0000"
            service.date_Naissance = dateNaiss
        Catch ex As Exception
            If (afficherMessagesDMP) Then
                MsgBox("dateNaissInvalide  = " & structures_publiques_dmp.date_naissance)
            End If
            service.date_Naissance = "200012110000"
        End Try

        InitializeXDSService(service, dateActuelle, False)
        Try
            If Vitale_declaration.pasdelecteur <> 0 OrElse cps_values Is Nothing OrElse cps_values.situcps.Count = 0 Then
                service.useCPS = False
            Else
                service.useCPS = True
            End If
            Return service.getDocumentDMPById(id, repositoryId)
        Catch ex As IO.IOException
            Dim erreur_acces_base As DMPLibrary.ServicesDMP.tErreursDMP = New DMPLibrary.ServicesDMP.tErreursDMP
            erreur_acces_base.CodeErreur = "DMPBaseError"
            If (ex.InnerException IsNot Nothing) Then
                erreur_acces_base.LibelleErreur = ex.Message & " : " & ex.InnerException.Message & "\n" & ex.StackTrace
            Else
                erreur_acces_base.LibelleErreur = ex.Message & "\n" & ex.StackTrace
            End If
            Return Nothing
        End Try
    End Function

    ' retourn un objet Alimentation configure
    Public Function getListeDocumentsDmpPatientCommun(afficherMessagesDMP As Boolean) As DMPLibrary.ServicesDMP.Alimentation
        If dmpInterface.patientInvalide Then
            If (afficherMessagesDMP) Then
                MessageBox.Show("Impossible d'appeler le DMP : Ce patient n'a pas pu être vérifié!")
            End If
            Return Nothing
        End If

        ' A Nothing nir and an empty one are rejected with the same message.
        If (structures_publiques_dmp.nir Is Nothing) Then
            If (afficherMessagesDMP) Then
                MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            End If
            Return Nothing
        End If

        If (structures_publiques_dmp.nir = "") Then
            If (afficherMessagesDMP) Then
                MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            End If
            Return Nothing
        End If

        If (Not recupererINSC()) Then
            Return Nothing
        End If

        If (insc.Length = 0 And structures_publiques_dmp.nir.Length = 0) Then
            If (afficherMessagesDMP) Then
                MsgBox("INS patient invalide, le DMP Ne peux pas fonctionner")
            End If
            Return Nothing
        End If

        If (correspTypeDoc Is Nothing) Then
            correspTypeDoc = chargerTableMap_xml("ASS_X04-CorrespondanceType-Classe-CISIS.xml")
        End If

        Dim dateActuelle As String = DateTime.Now.ToString("ddMMyyHHmmss")
        Dim service As DMPLibrary.ServicesDMP.Alimentation = New DMPLibrary.ServicesDMP.Alimentation
        fillStandardFields(service)
        ' Alimenter un petit peu les champs standard
        Try
            Dim dateNaiss As String = structures_publiques_dmp.date_naissance.Substring(6, 4) & structures_publiques_dmp.date_naissance.Substring(3, 2) & structures_publiques_dmp.date_naissance.Substring(0, 2) & "0000"
            service.date_Naissance = dateNaiss
        Catch ex As Exception
            If (afficherMessagesDMP) Then
                MsgBox("dateNaissInvalide  = " & structures_publiques_dmp.date_naissance)
            End If
            service.date_Naissance = "200012110000"
        End Try

        InitializeXDSService(service, dateActuelle, False)
        If (Vitale_declaration.pasdelecteur <> 0 OrElse cps_values Is Nothing OrElse cps_values.situcps.Count = 0) Then
            service.useCPS = False
        Else
            service.useCPS = True
        End If
        Return service

    End Function

    ''' <summary>
    ''' Queries the patient's DMP documents with the configured service. Any failure before the
    ''' query returns an empty list rather than Nothing.
    ''' </summary>
    Public Function getListeDocumentsDmpPatient(typeRecherche As DMPLibrary.ServicesDMP.XDSDocumentBaseService.eTypeRequeteRechercheAttribut, typeDoc As String, statutDocument As List(Of String), visibiliteDocument As List(Of String), Optional oidDoc As String = "", Optional dateDebut As String = "", Optional dateFin As String = "", Optional returnType As DMPLibrary.DocumentRegistry_Service2.ResponseOptionTypeReturnType = DMPLibrary.DocumentRegistry_Service2.ResponseOptionTypeReturnType.LeafClass) As List(Of DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos)
        Dim afficherMessagesDMP As Boolean = dmp.afficherMessagesDMP
        Dim liste As List(Of DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos)
        liste = New List(Of DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos)
        Dim service As DMPLibrary.ServicesDMP.Alimentation = getListeDocumentsDmpPatientCommun(afficherMessagesDMP)

        If (service Is Nothing) Then
            Return liste
        End If

        Try
            Dim erreurDmp As DMPLibrary.ServicesDMP.tErreursDMP = New DMPLibrary.ServicesDMP.tErreursDMP
            liste = service.getDocumentsPatient(erreurDmp, typeDoc, statutDocument, visibiliteDocument, typeRecherche, returnType, oidDoc, dateDebut, dateFin)
            If (afficherMessagesDMP) Then
                ' A refused authorization can be turned into emergency access. The user confirms
                ' and must type a non-blank reason, and a cancelled InputBox returns "", so no
                ' retry happens. The emergency flag and reason are also stored at module level, so
                ' every later fillStandardFields call reuses them, and the query is retried once.
                If (erreurDmp.CodeErreur = "DMPAuthorizationNotFound") Then
                    Dim rep As MsgBoxResult = MsgBox(erreurDmp.LibelleErreur & vbCrLf &
                        "Voulez vous passer en Mode Bris de Glace pour y accéder en urgence ?" & vbCrLf &
                        "(Seulement en cas d'impossibilité de demander l'autorisation au patient)",
                        MsgBoxStyle.YesNo)
                    If (rep = MsgBoxResult.Yes) Then
                        Dim raisonSaisie As String = InputBox("Raison d'Invocation du Mode Bris de Glace")
                        If Trim(raisonSaisie).Length > 0 Then
                            service.purposeOfUseDMP = DMPLibrary.VIHF.tPurposeOfUse.EMERGENCY
                            service.modeAccesRaison = raisonSaisie
                            mode_bris_de_glace = True
                            raison_bris_de_glace = service.modeAccesRaison
                            liste = service.getDocumentsPatient(erreurDmp, typeDoc, statutDocument, visibiliteDocument, typeRecherche, returnType, oidDoc, dateDebut, dateFin)
                        End If
                    End If

                End If
            End If
        Catch ex As IO.IOException
            Dim erreur_dmp_base As DMPLibrary.ServicesDMP.tErreursDMP = New DMPLibrary.ServicesDMP.tErreursDMP
            erreur_dmp_base.CodeErreur = "DMPBaseError"
            If (ex.InnerException IsNot Nothing) Then
                erreur_dmp_base.LibelleErreur = ex.Message & " : " & ex.InnerException.Message & "\n" & ex.StackTrace
            Else
                erreur_dmp_base.LibelleErreur = ex.Message & "\n" & ex.StackTrace
            End If
            ' Other exceptions are not caught and propagate.
            If (afficherMessagesDMP) Then MsgBox(erreur_dmp_base.LibelleErreur)
        End Try

        Return liste

    End Function

    ''' <summary>
    ''' Creates or refreshes the `Elements_Dmp` row for the local document named by the ini keys. A
    ''' missing row gets a new row in state 1, or 5 in failure-test mode. An existing row keeps its
    ''' state and only gets a new instance identifier. In test-generation mode a new row is always
    ''' added, with the fixed test date.
    ''' </summary>
    Public Sub updateDocumentsDansBaseDeDonnees(dateActuelle As Date)
        Dim idTableDocument As String = getDMPParameter("idTableDocument")
        Dim idDocumentDansTable As String = getDMPParameter("idDocumentDansTable")

        rsql = "select * from Elements_Dmp where id_table=" & Trim(Str(idTableDocument)) & " AND index_dans_table=" & Trim(Str(idDocumentDansTable))
        mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
        If mydyna1.EOF Or Structures_publiques_services.modeSansEnvoiPourGenerationDeTest Then
            mydyna1.AddNew()
            mydyna1.Fields("id_table").Value = idTableDocument
            mydyna1.Fields("index_dans_table").Value = idDocumentDansTable
            Dim idDmp As String
            If Structures_publiques_services.modeSansEnvoiPourGenerationDeTest Then
                ' The identifier is written as yyyyMMddHHmmss, the first format
                ' verifierDocumentBdd tries when reading it back.
                idDmp = Structures_publiques_services.dateModeSansEnvoiPourGenerationDeTest.ToString("yyyyMMddHHmmss")
            Else
                idDmp = dateActuelle.ToString("yyyyMMddHHmmss")
            End If
            mydyna1.Fields("identifiant_dmp").Value = idDmp
            If Structures_publiques_services.modeEchecPourGenerationDeTest Then
                mydyna1.Fields("etat_document_dmp").Value = 5
            Else
                mydyna1.Fields("etat_document_dmp").Value = 1
            End If
            mydyna1.Update(1)
        Else
            mydyna1.Edit()
            mydyna1.Fields("identifiant_dmp").Value = dateActuelle.ToString("yyyyMMddHHmmss")
            mydyna1.Update(1)
        End If
        mydyna1.Close()
    End Sub

    ''' <summary>
    ''' Copies document and instance metadata into the service. The OID is instance.table.index:
    ''' instance "9999", table "3" and index "42" give "9999.3.42". An update request with no
    ''' previous instance shows a message and returns False, and every other call returns True.
    ''' </summary>
    Public Function InitializeXDSService(service As DMPLibrary.ServicesDMP.XDSDocumentBaseService, instanceId As String, updateMetadonnees As Boolean) As Boolean
        'Get infos from DmpParameter
        If (ancienneInstanceDocument = "" And updateMetadonnees) Then
            MessageBox.Show("Document inconnu, mise à jour impossible!")
            Return False
        End If

        Dim titreDocument As String = getDMPParameter("titreDocument")
        Dim commentaireDocument As String = getDMPParameter("commentaireDocument")
        Dim cheminDocument As String = getDMPParameter("document")

        ' This local comes from the ini file and shadows the module field. Its fallback "9999"
        ' differs from the module field's fallback.
        Dim instanceLogiciel As String = getDMPParameter("instanceLogiciel")
        If (instanceLogiciel = "") Then
            instanceLogiciel = "9999"
        End If
        Dim idTableDocument As String = getDMPParameter("idTableDocument")
        Dim idDocumentDansTable As String = getDMPParameter("idDocumentDansTable")

        Dim documentUniqueId As String = idTableDocument & "." & idDocumentDansTable

        service.ancienneInstanceDocumentId = ancienneInstanceDocument
        ' A single leading zero is stripped from both instance ids, so a ddMMyy value starting
        ' with day 05 begins with "5". Only one zero is removed.
        If (Left(service.ancienneInstanceDocumentId, 1) = "0") Then
            service.ancienneInstanceDocumentId = service.ancienneInstanceDocumentId.Substring(1)
        End If
        service.instanceDocumentId = instanceId
        If (Left(service.instanceDocumentId, 1) = "0") Then
            service.instanceDocumentId = service.instanceDocumentId.Substring(1)
        End If


        service.patient_id = patient
        service.instanceLogiciel = instanceLogiciel
        service.documentOid = instanceLogiciel & "." & documentUniqueId
        service.titreDocument = titreDocument
        service.commentaireDocument = commentaireDocument
        service.documentPath = cheminDocument

        Return True
    End Function


    ''' <summary>
    ''' The ByRef parameter shadows the module insc. On success it receives nir. The checks require
    ''' nir to be non-Nothing and non-empty and the birth date to have exactly 10 characters.
    ''' </summary>
    Public Function verifierPatientCourant(nirIndividu As String, ByRef insc As String) As Boolean
        If (structures_publiques_dmp.nir Is Nothing) Then Return False
        If (nir = "") Then Return False
        If (insc.Length = 0 And nir.Length = 0) Then
            Return False
        End If
        If (structures_publiques_dmp.date_naissance Is Nothing OrElse structures_publiques_dmp.date_naissance.Length <> 10) Then
            Return False
        End If

        insc = structures_publiques_dmp.nir
        Return True
    End Function

    ' Verife identité puis vérifie présence du patient dans le DMP
    ' Retourne :
    '   - true si le patient est bien présent dans le DMP
    '   - false sinon
    Public Function rechercherPatientCourant() As Boolean
        ' Messages are turned off so that recupererINSC stays silent during this lookup, and they
        ' are turned back on on both return paths.
        afficherMessagesDMP = False
        If (Not recupererINSC()) Then
            afficherMessagesDMP = True
            Return False
        End If
        afficherMessagesDMP = True

        If (insc.Length = 0 And nir.Length = 0) Then
            Return False
        End If

        Dim service As DMPLibrary.ServicesDMP.VerifierPatient = New DMPLibrary.ServicesDMP.VerifierPatient
        fillStandardFields(service)
        Dim dateNaiss As String = ""
        ' This service takes the birth date as yyyy-MM-dd, unlike the yyyyMMdd0000 form used for
        ' upload and download.
        If (Not structures_publiques_dmp.date_naissance Is Nothing AndAlso structures_publiques_dmp.date_naissance.Length = 10) Then
            dateNaiss = structures_publiques_dmp.date_naissance.Substring(6, 4) & "-" & structures_publiques_dmp.date_naissance.Substring(3, 2) & "-" & structures_publiques_dmp.date_naissance.Substring(0, 2)
        End If
        service.date_Naissance = dateNaiss
        Dim instanceLogiciel As String = getDMPParameter("instanceLogiciel")
        If (instanceLogiciel = "") Then
            instanceLogiciel = "9999"
        End If
        service.instanceLogiciel = instanceLogiciel

        Dim frmStatut As frmStatutDMP = New frmStatutDMP()
        Return service.rechercherPatient(True)

    End Function

    ''' <summary>
    ''' Copies identity traits and the INS from the most recent row in status 1, 4 or -4 (ordered by
    ''' DateVerif) into INSservice.ins_verif. Any error, such as a null InsC, is swallowed, and the
    ''' verification object keeps what it already held.
    ''' </summary>
    Public Sub initPatientVerifINS(idPatient As String)
        rsql = "select * from StatutIns where (StatutINS=1 or StatutINS=4 or StatutINS=-4) AND idPatient=" & Trim(Str(idPatient) & " ORDER BY DateVerif DESC")
        Try
            mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
            If (Not mydyna1.EOF And Not mydyna1.BOF) Then
                Dim nomNaissance As Object = mydyna1.Fields.Item("Nom").Value
                If (Not IsDBNull(nomNaissance)) Then

                    INSservice.ins_verif.TraitsIdentiteIndividu.NomNaissance = nomNaissance
                End If
                Dim prenomNaissance As Object = mydyna1.Fields.Item("Prenoms").Value
                If (Not IsDBNull(prenomNaissance)) Then
                    INSservice.ins_verif.TraitsIdentiteIndividu.ListePrenom = prenomNaissance
                End If
                INSservice.ins_verif.TraitsIdentiteIndividu.LieuNaissance = Teleservices.fonctionsCommunes.videsinull(mydyna1.Fields("LieuNaissance"))
                Dim sexeIndividu As Object = mydyna1.Fields.Item("Sexe").Value
                If (Not IsDBNull(sexeIndividu)) Then

                    INSservice.ins_verif.TraitsIdentiteIndividu.Sexe = sexeIndividu
                End If

                Dim insc As String = mydyna1.Fields.Item("InsC").Value
                ' The number is everything but the last two characters, and the key starts at
                ' index 13. For a 15-character value both give 13 digits plus a 2-character key.
                Dim matricule As String = insc.Substring(0, insc.Length - 2)
                Dim cleInsc As String = insc.Substring(13)

                INSservice.ins_verif.INSFourni.IdIndividu.NumIdentifiant = matricule
                INSservice.ins_verif.INSFourni.IdIndividu.Cle = cleInsc
                INSservice.ins_verif.INSFourni.OID = mydyna1.Fields.Item("OID").Value
            End If
            mydyna1.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Column lookup on the StatutINS table definition. The comparison uses VB's =, which ignores
    ''' case under Option Compare Text.
    ''' </summary>
    Private Function FieldExist(field_name As String) As Boolean
        For Each field_iter As DAO.Field In structures_publiques_dmp.dbaseDMP.TableDefs("StatutINS").Fields()
            If field_iter.Name = field_name Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Ensures that each identity column exists, as text of size 255 except for DateVerif, which is
    ''' a date. The first failure stops the remaining checks silently.
    ''' </summary>
    Public Sub CheckTableINS()
        Try
            CheckChampINS("Nom")
            CheckChampINS("Prenoms")
            CheckChampINS("LieuNaissance")
            CheckChampINS("OID")
            CheckChampINS("Sexe")
            CheckChampINS("NirIndividu")
            CheckChampINS("DateVerif", DAO.DataTypeEnum.dbDate)
            CheckChampINS("TypeValidation")
            CheckChampINS("ErreurIns")

        Catch ex As Exception
        End Try
    End Sub


    Private Sub CheckChampINS(champ As String, Optional typeChamp As DAO.DataTypeEnum = DAO.DataTypeEnum.dbText)
        BaseUtil.CheckChamp(structures_publiques_dmp.dbaseDMP, "StatutINS", champ, typeChamp, 255)
    End Sub

    ''' <summary>
    ''' Returns the DateVerif of the first row in status 1 or 4. No database, no row, a non-date
    ''' value or an error return Nothing, which for a Date is the default value that dateINSValide
    ''' tests with "= Nothing".
    ''' </summary>
    Public Function getDateVerifINS(idPatient As String) As Date
        If (structures_publiques_dmp.dbaseDMP Is Nothing) Then
            Return Nothing
        End If
        rsql = "select DateVerif from StatutIns where (StatutINS=1 or StatutINS = 4) AND idPatient=" & Trim(Str(idPatient))
        Try
            Dim dyna As DAO.Recordset = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
            If (Not dyna.EOF And Not dyna.BOF) Then
                If (IsDate(dyna.Fields("DateVerif").Value)) Then
                    getDateVerifINS = dyna.Fields("DateVerif").Value
                    dyna.Close()
                    Exit Function
                Else
                    dyna.Close()
                    Return Nothing
                End If
            Else
                dyna.Close()
                dyna = Nothing
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Demotes the most recent row in status 1, 4 or 3 to ProvisoireAssure. It also returns True
    ''' when no such row exists, and False only on an exception.
    ''' </summary>
    Public Function retirerVerifINS(idPatient As String) As Boolean
        rsql = "select * from StatutIns where (StatutINS=1 OR StatutINS=4 OR StatutINS=3) AND idPatient=" & Trim(Str(idPatient)) & " ORDER BY DateVerif DESC"
        Try
            mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
            If (Not mydyna1.EOF And Not mydyna1.BOF) Then
                mydyna1.Edit()
                mydyna1.Fields("StatutINS").Value = Structures_publiques_services.statutIdentite.ProvisoireAssure
                mydyna1.Update(1)
            End If
            mydyna1.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Delegates to BaseService.getSavoirFaireCertificat, using a new BaseService instance.
    ''' </summary>
    Public Function getSavoirFaire(certificate As X509Certificate2) As String
        Dim service As DMPLibrary.ServicesDMP.BaseService = New DMPLibrary.ServicesDMP.BaseService
        Dim savoirFaire As String = ""
        savoirFaire = service.getSavoirFaireCertificat(certificate)
        Return savoirFaire
    End Function

    ''' <summary>
    ''' Records a status change by appending a new StatutINS row rather than editing the old one, so
    ''' the table keeps a history. The latest row (by DateVerif) is the one the readers above use. A
    ''' move from RecupereeNonVerifiee to Recuperee or Qualifiee first validates the documents
    ''' received for the patient. Any exception returns False.
    ''' </summary>
    Public Function setIdentitePatient(identite As Structures_publiques_services.statutIdentite, idPatient As String, Optional typeDoc As String = Nothing) As Boolean
        Dim individuBase As Structures_publiques_services.INDIVIDU_INS = Structures_publiques_services.teleservices_lib_dmp.getInfosINSPatient(idPatient)
        Dim statut_avant As Structures_publiques_services.statutIdentite = Structures_publiques_services.teleservices_lib_dmp.getStatutIdentite(idPatient).Item1

        If (statut_avant = Structures_publiques_services.statutIdentite.RecupereeNonVerifiee And (identite = Structures_publiques_services.statutIdentite.Recuperee Or identite = Structures_publiques_services.statutIdentite.Qualifiee)) Then
            Structures_publiques_services.teleservices_dossier_patient.validerDocumentsRecusPatient(idPatient)
        End If

        rsql = "select * from StatutINS"
        Try
            mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
            mydyna1.AddNew()
            mydyna1.Fields("idPatient").Value = idPatient
            ' DateVerif is written only when the column exists, because older databases may lack
            ' it until CheckTableINS runs.
            If FieldExist("DateVerif") Then
                mydyna1.Fields("DateVerif").Value = DateTime.Now
            End If

            mydyna1.Fields("Nom").Value = individuBase.nom_naissance
            mydyna1.Fields("Prenoms").Value = individuBase.prenoms
            mydyna1.Fields("LieuNaissance").Value = individuBase.LieuNaissance
            mydyna1.Fields("Sexe").Value = individuBase.sexe

            If (typeDoc Is Nothing) Then
                mydyna1.Fields("TypeValidation").Value = individuBase.TypeValidation
            Else
                mydyna1.Fields("TypeValidation").Value = typeDoc
            End If
            ' And binds tighter than Or. The empty branch covers a downgrade: from Qualifiee to
            ' anything else, or from Recuperee to anything but Recuperee or Qualifiee. On a
            ' downgrade, no INS is copied onto the new row.
            If statut_avant = Structures_publiques_services.statutIdentite.Qualifiee And Not identite = Structures_publiques_services.statutIdentite.Qualifiee Or statut_avant = Structures_publiques_services.statutIdentite.Recuperee And Not identite = Structures_publiques_services.statutIdentite.Recuperee And Not identite = Structures_publiques_services.statutIdentite.Qualifiee Then
            Else
                ' Otherwise the newest history entry is written into both InsC and NirIndividu,
                ' with its OID, unless the new status is ProvisoireAssure or the history is empty.
                If (individuBase.ins_histo.Count > 0 And identite <> Structures_publiques_services.statutIdentite.ProvisoireAssure) Then
                    mydyna1.Fields("InsC").Value = individuBase.ins_histo(0).num_identifiant & individuBase.ins_histo(0).cle
                    mydyna1.Fields("NirIndividu").Value = individuBase.ins_histo(0).num_identifiant & individuBase.ins_histo(0).cle
                    mydyna1.Fields("OID").Value = individuBase.ins_histo(0).OID
                End If
            End If
            mydyna1.Fields("StatutIns").Value = identite
            mydyna1.Update(1)
            mydyna1.Close()
            Dim ins_apres As Structures_publiques_services.INDIVIDU_INS = Structures_publiques_services.teleservices_lib_dmp.getInfosINSPatient(idPatient)
            Call Teleservices.mOutils.logChangementStatut(individuBase, ins_apres, idPatient)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Only Qualifiee and Recuperee identities are downgraded after an identity change, and only
    ''' while their verification is under five years old. Qualifiee drops to ValideOrdreI and
    ''' Recuperee to ProvisoireAssure. The result of setIdentitePatient is ignored, so True means a
    ''' downgrade was attempted.
    ''' </summary>
    Public Function retrograderINSSuiteModificationTraitsIdentite(idPatient As String) As Boolean
        Dim statut As Structures_publiques_services.statutIdentite = Structures_publiques_services.teleservices_lib_dmp.getStatutIdentite(idPatient).Item1
        If (statut = Structures_publiques_services.statutIdentite.Qualifiee Or statut = Structures_publiques_services.statutIdentite.Recuperee) Then
        Else
            Return False
        End If

        If Not dateINSValide(idPatient) Then Return False
        Dim nouveauStatut As Structures_publiques_services.statutIdentite
        If (statut = Structures_publiques_services.statutIdentite.Qualifiee) Then
            nouveauStatut = Structures_publiques_services.statutIdentite.ValideOrdreI
        Else
            nouveauStatut = Structures_publiques_services.statutIdentite.ProvisoireAssure
        End If

        Call setIdentitePatient(nouveauStatut, idPatient)
        Return True
    End Function

    ''' <summary>
    ''' A missing verification date counts as valid. Otherwise the INS stays valid for five years:
    ''' verified 4 years ago gives True, 6 years ago gives False. An exception gives False.
    ''' </summary>
    Public Function dateINSValide(idPatient As String) As Boolean
        Try
            Dim dateVerifINS As Date = getDateVerifINS(idPatient)
            If dateVerifINS = Nothing Then
                Return True
            End If
            If (DateTime.Now.CompareTo(dateVerifINS.AddYears(5)) < 0) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception

        End Try
        Return False

    End Function

    ''' <summary>
    ''' Lists the ids of patients whose rows are in status 1. It returns an empty list when the
    ''' database is missing or the query fails.
    ''' </summary>
    Public Function getArrayIdPatient() As ArrayList
        If structures_publiques_dmp.dbaseDMP Is Nothing Then Return New ArrayList

        rsql = "select idPatient from StatutIns where StatutINS=1"
        Try
            mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
            getArrayIdPatient = New ArrayList
            While Not mydyna1.EOF
                getArrayIdPatient.Add(mydyna1.Fields("idPatient").Value)
                mydyna1.MoveNext()
            End While
            mydyna1.Close()
        Catch ex As Exception
            getArrayIdPatient = New ArrayList
        End Try
    End Function

    ''' <summary>
    ''' Ids whose row has the given InsC and a status above 2, as an ArrayList that is empty on
    ''' error or with no database.
    ''' </summary>
    Public Function rechercherInsC(ins As String)
        If structures_publiques_dmp.dbaseDMP Is Nothing Then Return New ArrayList

        rsql = "select idPatient from StatutIns where StatutINS>2 And InsC='" & Replace(ins, "'", "''") & "'"
        Try
            mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
            rechercherInsC = New ArrayList
            While Not mydyna1.EOF
                rechercherInsC.Add(mydyna1.Fields("idPatient").Value)
                mydyna1.MoveNext()
            End While
            mydyna1.Close()
        Catch ex As Exception
            rechercherInsC = New ArrayList
        End Try

    End Function

    ' Retourne True si une modification a été faite. False sinon
    Public Function logModificationIdentite(identgene As Integer, nomUtilise As String, prenom As String, nomNais As String, dateNais As String, lieuNais As String, sexe As String, Optional customLog As String = "") As Boolean
        Dim log As String = customLog
        If (customLog.Length > 0) Then
            log &= " , "
        End If
        Dim mysnap As DAO.Recordset = Nothing

        mysnap = Structures_publiques_services.teleservices_librairie.getRecordsetPatientCourant

        If mysnap.Fields("nom").Value <> nomUtilise Then
            log &= "nom utilisé : " & mysnap.Fields("nom").Value & "->" & nomUtilise & " , "
        End If

        If mysnap.Fields("prenom").Value <> prenom Then
            log &= "1er prenom de naissance : " & mysnap.Fields("prenom").Value & "->" & prenom & " , "
        End If

        If (Structures_publiques_generales.nomApplication = "TELTAREX") Then
            If fonctionsCommunes.videsinull(mysnap.Fields("nom_fille")) <> nomNais Then
                log &= "nom de naissance : " & mysnap.Fields("nom_fille").Value & "->" & nomNais & " , "
            End If

            If mysnap.Fields("date_nais").Value <> dateNais Then
                log &= "Date de naissance : " & mysnap.Fields("date_nais").Value & "->" & dateNais & " , "
            End If
            If (fonctionsCommunes.videsinull(mysnap.Fields("lieu_nais")) <> lieuNais) Then
                log &= "lieu de naissance : " & mysnap.Fields("lieu_nais").Value & "->" & lieuNais & " , "
            End If
        Else
            If fonctionsCommunes.videsinull(mysnap.Fields("nomjf")) <> nomNais Then
                log &= "nom de naissance : " & mysnap.Fields("nomjf").Value & "->" & nomNais & " , "
            End If
            If fonctionsCommunes.videsinull(mysnap.Fields("dnaiss")) <> dateNais Then
                log &= "date de naissance : " & mysnap.Fields("dnaiss").Value & "->" & dateNais & " , "
            End If
            If (fonctionsCommunes.videsinull(mysnap.Fields("lnaiss")) <> lieuNais) Then
                log &= "lieu de naissance : " & mysnap.Fields("lnaiss").Value & "->" & lieuNais & " , "
            End If

        End If


        If fonctionsCommunes.videsinull(mysnap.Fields("sexe")) <> sexe Then
            log &= "sexe : " & fonctionsCommunes.videsinull(mysnap.Fields("sexe")) & "->" & sexe & " , "

        End If


        If log.Length > 0 Then
            Dim pat As Teleservices.structures_publiques_cartevitale.donnpatass = Structures_publiques_services.teleservices_librairie.getInfosPatientCourant
            INSservice.logMessageSimpleFISI_INS_HISTO(pat, "MODIF IDENTITE : " & log, Nothing)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Short status labels for tooltips. Any status not listed returns "".
    ''' </summary>
    Public Function getLibelleTooltipDeStatutIdentite(statut As Structures_publiques_services.statutIdentite) As String
        Select Case statut
            Case Structures_publiques_services.statutIdentite.DouteuseReq
                Return "Douteuse"
            Case Structures_publiques_services.statutIdentite.Fictive
                Return "Fictive"
            Case Structures_publiques_services.statutIdentite.Homonymie
                Return "Homonyme"
            Case Structures_publiques_services.statutIdentite.ProvisoireAssure
                Return "Provisoire"
            Case Structures_publiques_services.statutIdentite.Qualifiee
                Return "Qualifiee"
            Case Structures_publiques_services.statutIdentite.Recuperee
                Return "Recuperee"
            Case Structures_publiques_services.statutIdentite.RecupereeNonVerifiee
                Return "Recuperee Non Verifiee"
            Case Structures_publiques_services.statutIdentite.ValideOrdreI
                Return "Validee"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Lets the user choose an identity document and its trust level, then updates the status. With
    ''' auto-validation enabled in the ini file (on by default) and a level of 3 or more, a
    ''' Recuperee or Qualifiee identity is re-saved with the new document type, while any other
    ''' identity becomes ValideOrdreI when a document was chosen. In that case it returns True.
    ''' Every other outcome, including a cancelled dialog, returns False.
    ''' </summary>
    Public Function ajouterJustificatif(idPatient As String) As Boolean

        ' The current document type is preset before the dialog opens, presumably so the dialog
        ' can show it.
        INSservice.typeDocumentIdentite = Structures_publiques_services.teleservices_lib_dmp.getStatutIdentite(idPatient).Item2
        Dim saisie As New Teleservices.Form_INS_CHOIX(True)
        saisie.ShowDialog()
        If saisie.DialogResult = Windows.Forms.DialogResult.OK Then
            INSservice.typeDocumentIdentite = saisie.getDoc()
            INSservice.niveauconfiance = saisie.getNiveauDoc()
            Dim individuBase As Structures_publiques_services.INDIVIDU_INS = Structures_publiques_services.teleservices_lib_dmp.getInfosINSPatient(idPatient)
            Dim statut_avant As Structures_publiques_services.statutIdentite = Structures_publiques_services.teleservices_lib_dmp.getStatutIdentite(idPatient).Item1

            If GetPrivateProfileint("general", "INSAutoValid", 1, Teleservices.structures_publiques_generales.tcecini) <> 0 And INSservice.niveauconfiance >= 3 Then
                If (statut_avant = Structures_publiques_services.statutIdentite.Recuperee Or statut_avant = Structures_publiques_services.statutIdentite.Qualifiee) Then
                    If (Not INSservice.ins_assure Is Nothing) Then
                        INSservice.ins_assure.TypeValidation = INSservice.typeDocumentIdentite
                    End If
                    Structures_publiques_services.teleservices_lib_dmp.enregistrePatientINS(idPatient, False)
                Else
                    If (INSservice.typeDocumentIdentite.Length > 0) Then
                        Call setIdentitePatient(Structures_publiques_services.statutIdentite.ValideOrdreI, idPatient, INSservice.typeDocumentIdentite)
                        Dim ins_apres As Structures_publiques_services.INDIVIDU_INS = Structures_publiques_services.teleservices_lib_dmp.getInfosINSPatient(idPatient)
                        Call Teleservices.mOutils.logChangementStatut(individuBase, ins_apres, idPatient)
                    Else
                    End If
                End If
                Return True
            Else
                ' Without auto-validation, choosing a document keeps the status but records the
                ' new document type. Choosing none downgrades ValideOrdreI to ProvisoireAssure and
                ' Qualifiee to Recuperee, and other statuses are re-recorded unchanged.
                If (INSservice.typeDocumentIdentite.Length > 0) Then
                    Call setIdentitePatient(statut_avant, idPatient, INSservice.typeDocumentIdentite)
                Else

                    If statut_avant = Structures_publiques_services.statutIdentite.ValideOrdreI Or statut_avant = Structures_publiques_services.statutIdentite.Qualifiee Then
                        If (statut_avant = Structures_publiques_services.statutIdentite.ValideOrdreI) Then
                            Call setIdentitePatient(Structures_publiques_services.statutIdentite.ProvisoireAssure, idPatient, INSservice.typeDocumentIdentite)
                        Else
                            Call setIdentitePatient(Structures_publiques_services.statutIdentite.Recuperee, idPatient, INSservice.typeDocumentIdentite)
                        End If
                        Dim ins_apres As Structures_publiques_services.INDIVIDU_INS = Structures_publiques_services.teleservices_lib_dmp.getInfosINSPatient(idPatient)
                        Call Teleservices.mOutils.logChangementStatut(individuBase, ins_apres, idPatient)
                    Else
                        Call setIdentitePatient(statut_avant, idPatient, INSservice.typeDocumentIdentite)
                    End If
                End If

            End If
        End If
        Return False

    End Function


    ''' <summary>
    ''' Returns the idPatient of the first row with status above 0 and this NirIndividu, or -1 when
    ''' there is no match, no database or an error.
    ''' </summary>
    Public Function getIdPatientParMatriculeINS(matriculeINS As String) As Integer
        If structures_publiques_dmp.dbaseDMP Is Nothing Then Return -1

        Dim resultat As Integer = -1
        rsql = "select idPatient from StatutIns where StatutINS>0 AND NirIndividu='" & Replace(matriculeINS, "'", "''") & "'"
        Try
            mydyna1 = structures_publiques_dmp.dbaseDMP.OpenRecordset(rsql)
            If Not mydyna1.EOF Then
                resultat = mydyna1.Fields("idPatient").Value
            Else
            End If
            mydyna1.Close()
        Catch ex As Exception
            resultat = -1
        End Try
        Return resultat
    End Function

End Module
