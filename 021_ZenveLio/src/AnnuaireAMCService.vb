' Queries the AMC directory web service for a complementary insurer's addressing data and keeps
' the chosen result in resultat_annuaire. appelAnnuaireIndex picks an AMC number from the Vitale
' beneficiary data and passes it to appelAnnuaire2. appelAnnuaire2 picks a signing certificate
' from the user's store and a server authority for TLS checks, builds the request from shared card
' state, sends it, and lets the user choose when there are several results. initTypeMT builds a
' DMT declaration from the same shared card and patient state. AnnuaireMessageInspector strips the
' SOAP header from outgoing WCF messages and writes each message under TLSI. Option Compare Text
' makes every = and <> on strings here case-insensitive.
Option Compare Text
Imports System
Imports ZenveLio.fr.annuaireamc.ws
Imports System.IO
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Dispatcher
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports System.Xml.Serialization

Imports System.Xml.Linq
Imports Teleservices
Imports System.Net

Namespace ZenveLio
Public Module AnnuaireAMCService

    Private commandlineargs As String()
    Private messagecompletude As String = ""
    Private noreq As Long = 0
    Private messageerreur As String = ""
    Private messagelog As String = ""
    Public initOK As Boolean = False
    ''' <summary>
    ''' Cleared at the start of each appelAnnuaire2 call and set only when the service reports too
    ''' many results and the user answers Yes to refining, so it separates that case from an
    ''' ordinary False return.
    ''' </summary>
    Public annuaireAnnulerRecherche As Boolean = False
    ''' <summary>
    ''' Fills a DMT declaration entirely from shared ServiceCommon and card structures, except the
    ''' practitioner's surname and first name, which the caller supplies.
    ''' </summary>
    Private Function initTypeMT(ByVal nom_med As String, ByVal prenom_med As String) As Teleservices.ServiceDMT.type_teledeclarerMT
        Dim dmt As New Teleservices.ServiceDMT.type_teledeclarerMT

        'BEGIN VITALE ELEMENTS
        dmt.donneesVitale = New Teleservices.ServiceDMT.type_donnees_vitale()
        dmt.donneesVitale.carte = New Teleservices.ServiceDMT.type_support_carte()
        ' Agreement mode (encoursagrement = 1) and a test card both select the test nature, the
        ' same test appelAnnuaire2 uses for the service URL and the certificate issuer.
        If Teleservices.structures_publiques_generales.encoursagrement = 1 Or structures_publiques_cps.carte_de_test Then
            dmt.donneesVitale.carte.nature = ServiceDMT.type_nature.T ' carte de test, as 022's DMTiService
        Else
            dmt.donneesVitale.carte.nature = ServiceDMT.type_nature.R ' carte du système
        End If
        dmt.donneesVitale.beneficiaire = New ServiceDMT.type_beneficiaire

        dmt.donneesVitale.beneficiaire.identite = New ServiceDMT.type_identite

        dmt.donneesVitale.beneficiaire.identite.dateNaissance = New ServiceDMT.type_naissance
        dmt.donneesVitale.beneficiaire.identite.dateNaissance.rang = Teleservices.ServiceCommon.rang
        ' getDateDMT turns the first eight digits into dashed form; for example "19850312" becomes
        ' "1985-03-12".
        dmt.donneesVitale.beneficiaire.identite.dateNaissance.Value = getDateDMT(ServiceCommon.date_Naissance)
        ' The certified beneficiary NIR is added only when it is non-empty and differs from the
        ' insured's NIR. Because And does not short-circuit, a Nothing NIR_Beneficiaire throws on
        ' Length before the other tests run.
        If ServiceCommon.NIR_Beneficiaire.Length > 0 And ServiceCommon.NIR_Beneficiaire <> "" And ServiceCommon.NIR_Assure <> ServiceCommon.NIR_Beneficiaire Then
            dmt.donneesVitale.beneficiaire.identite.NIRcertifie = New ServiceDMT.type_NIRcertifie
            dmt.donneesVitale.beneficiaire.identite.NIRcertifie.Value = Teleservices.ServiceCommon.NIR_Beneficiaire
            dmt.donneesVitale.beneficiaire.identite.NIRcertifie.cle = Teleservices.ServiceCommon.cle_NIR_Beneficiaire
            dmt.donneesVitale.beneficiaire.identite.NIRcertifie.dateCertification = Teleservices.ServiceCommon.date_Certification_NIR
        End If
        dmt.donneesVitale.beneficiaire.identite.nomDetaille = New ServiceDMT.type_nomDetaille
        ' Both the family name and the usual name take nom_usuel.
        dmt.donneesVitale.beneficiaire.identite.nomDetaille.nomFamille = Teleservices.ServiceCommon.nom_usuel
        dmt.donneesVitale.beneficiaire.identite.nomDetaille.nomUsuel = Teleservices.ServiceCommon.nom_usuel
        dmt.donneesVitale.beneficiaire.identite.nomDetaille.nomUsage = Nothing
        dmt.donneesVitale.beneficiaire.identite.nomDetaille.civilite = ServiceDMT.long_civilite.Item1 ' selon communication: 022's DMTiService sends 1
        ' porteur is "1" only when benec is exactly 1; every other value, including 0, gives "0".
        If structures_publiques_cartevitale.benec = 1 Then
            dmt.donneesVitale.beneficiaire.porteur = "1"
        Else
            dmt.donneesVitale.beneficiaire.porteur = "0"
        End If

        dmt.donneesVitale.contratAMO = New ServiceDMT.type_contratAMO
        dmt.donneesVitale.contratAMO.matriculeAssure = New ServiceDMT.type_NIR_cle_required
        dmt.donneesVitale.contratAMO.matriculeAssure.Value = ServiceCommon.NIR_Assure
        dmt.donneesVitale.contratAMO.matriculeAssure.cle = ServiceCommon.cle_NIR_Assure

        dmt.donneesVitale.contratAMO.organismeAMO = New ServiceDMT.type_organisme
        dmt.donneesVitale.contratAMO.organismeAMO.codeCaisse = ServiceCommon.code_Caisse
        dmt.donneesVitale.contratAMO.organismeAMO.codeCentre = ServiceCommon.code_Centre
        dmt.donneesVitale.contratAMO.organismeAMO.codeRegime = Teleservices.ServiceCommon.code_Regime


        'BEGIN CPS ELEMENTS
        dmt.donneesCPS = New Teleservices.ServiceDMT.type_donnees_CPS
        dmt.donneesCPS.porteur = New ServiceDMT.type_porteur
        dmt.donneesCPS.porteur.nomPatronymique = nom_med
        dmt.donneesCPS.porteur.prenomUsuel = prenom_med

        dmt.donneesCPS.porteur.situationExercice = New ServiceDMT.type_situationExercice
        dmt.donneesCPS.porteur.situationExercice.situationFacturation = New ServiceDMT.type_situationFacturation
        dmt.donneesCPS.porteur.situationExercice.situationFacturation.identifiantFacturation = New ServiceDMT.type_identifiantType
        ' The same billing identifier and key are concatenated in appelAnnuaire2 as connection
        ' data.
        dmt.donneesCPS.porteur.situationExercice.situationFacturation.identifiantFacturation.Value = Teleservices.ServiceCommon.identifiant_Type
        dmt.donneesCPS.porteur.situationExercice.situationFacturation.identifiantFacturation.cle = Teleservices.ServiceCommon.cle_Identifiant_Type

        Return dmt
    End Function
    ''' <summary>
    ''' Set by appelAnnuaire2 only on its True returns; a False return leaves the previous value in
    ''' place.
    ''' </summary>
    Public resultat_annuaire As Resultat
    Public datereference As String

    ''' <summary>
    ''' Does nothing when the beneficiary at index has neither complementary data nor mutual
    ''' entries. Otherwise it queries the directory with empty convention and CSR codes.
    ''' </summary>
    Public Sub appelAnnuaireIndex(ByVal index As Integer, ByVal horsTP As Boolean)
        If structures_publiques_cartevitale.VITALE.cbenef(index).nbdonneescomp = 0 And structures_publiques_cartevitale.VITALE.cbenef(index).nbmutuelle = 0 Then
            Return
        End If
        Dim numero_amc = ""
        Dim code_type_convention As String = ""
        If structures_publiques_cartevitale.VITALE.cbenef(index).nbdonneescomp > 0 Then
            ' The AMC number is the first field of donneescomp(1). A beneficiary with only mutual
            ' entries falls back to the fixed number below.
            numero_amc = structures_publiques_cartevitale.VITALE.cbenef(index).donneescomp(1).Fields(0)
            code_type_convention = ""
        Else
            numero_amc = "200000002"
            code_type_convention = ""
        End If
        Dim code_csr As String = ""
        ' The Boolean result is discarded here, so the outcome shows only through
        ' resultat_annuaire and annuaireAnnulerRecherche.
        appelAnnuaire2(numero_amc, code_type_convention, code_csr, horsTP)
    End Sub

    ''' <summary>
    ''' Picks a two-letter convention type from a "#"-separated QR code value. A segment of two
    ''' characters or fewer is taken whole. In a longer segment, the characters after the first two
    ''' are domain codes, and "*" matches any domain. Example: "01#02*" first gives "01", then "02",
    ''' and returns "02". "ABxy" with no matching code keeps the whole input as the result.
    ''' </summary>
    Public Function getTypeConvPourSpecialite(ByVal qrCodeTypeConv As String) As String
        Dim typevar = qrCodeTypeConv
        Dim cacheconv() As String

        cacheconv = qrCodeTypeConv.Split("#")
        ' The practitioner's domain comes from the speciality of the current CPS situation, the
        ' same value appelAnnuaire2 sends as domaine_conventionnel.
        Dim domainexvaleur = getDomainePS(structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields(CPS_CODE_SPECIALITE))


        ' Segments are read in order and each match overwrites typevar, so the last matching
        ' segment wins. The Exit For below leaves only the inner character loop.
        For indexconv As Integer = 0 To cacheconv.Length - 1
            If cacheconv(indexconv).Length > 2 Then
                For j As Integer = 3 To cacheconv(indexconv).Length
                    ' Mid is 1-based, so starting at j = 3 reads the characters that follow the
                    ' two-letter type code.
                    Dim vtemp = Mid(cacheconv(indexconv), j, 1)
                    If (vtemp = "*") Then
                        typevar = Microsoft.VisualBasic.Left(cacheconv(indexconv), 2)
                    Else
                        If domainexvaleur = frmLectQrCode.getDomaineConventionQrCode(vtemp) Then
                            typevar = Microsoft.VisualBasic.Left(cacheconv(indexconv), 2)
                            Exit For
                        End If
                    End If
                Next
            Else
                typevar = cacheconv(indexconv)
            End If
        Next

        Return typevar
    End Function

    ''' <summary>
    ''' Maps a speciality code to a domain label. A billing identifier whose third character is "0"
    ''' gives "CSTE" whatever the speciality.
    ''' </summary>
    Public Function getDomainePS(ByVal specialite As Int16) As String

        Dim typecpsofficielle As Boolean = IIf(Mid(structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields(CPS_IDENT_FACTURATION), 3, 1) = "0", True, False)

        If typecpsofficielle Then
            Return "CSTE"
        Else
            Dim codepatspec As String = ""
            ' Example: speciality 24 with a third character other than "0" returns "AMI".
            Select Case specialite
                Case 24
                    Return "AMI"
                Case 26
                    Return "AMM"
                Case 28
                    Return "AMO"
                Case 29
                    Return "AMY"
                Case 27
                    Return "AMP"
                Case 19
                    Return "DENT"
                Case 1
                    Return "MEDG"
                Case 21
                    Return "SAGE"
                ' Codes 20, 22, 23 and 25 have empty branches, so they, like any unlisted code,
                ' reach the "MEDS" return below.
                Case 20
                Case 22
                Case 23
                Case 25
            End Select
            Return "MEDS"
        End If


    End Function
    ''' <summary>
    ''' Returns True only when resultat_annuaire has been set from the response. Every failure,
    ''' cancellation or unhandled return code gives False, with file logging for faults and errors.
    ''' </summary>
    Public Function appelAnnuaire2(ByVal numero_amc As String, ByVal code_type_convention As String, ByVal code_csr As String, ByVal horsTP As Boolean) As Boolean
        Dim clientAAMC As X509Certificate2 = Nothing
        annuaireAnnulerRecherche = False
        interface_entree_generale_librairie.Log("Debut service Annuaire AMC")
        Dim risGetReponseDmt As Object
        ' The response folder under the application directory is created on first use.
        Dim path_Reponses_Annuaire_AMC As String = My.Application.Info.DirectoryPath & "\" & "TLSI" & "\" & "Reponses_Annuaire_AMC" & "\"
        If Not Directory.Exists(path_Reponses_Annuaire_AMC) Then
            Directory.CreateDirectory(path_Reponses_Annuaire_AMC)
        End If
        Dim annuaireAMC As New ZenveLio.fr.annuaireamc.ws.R01ServicesService
        Dim donneesConnexion As String = Teleservices.ServiceCommon.identifiant_Type & Teleservices.ServiceCommon.cle_Identifiant_Type
        If Teleservices.structures_publiques_cps.moderemplacement = 1 Then
            donneesConnexion = Teleservices.structures_publiques_cps.identremplace & Teleservices.structures_publiques_cps.cleidentremplace
        End If
        Dim resultatInit = True
        If Not resultatInit Then
            interface_entree_generale_librairie.Log("Fin service ANNUAIRE-INIT NOK")
            Return False
        End If


        ' The server authority certificate is first looked up by host name. When that finds
        ' nothing, two authority certificates are read over LDAP, and if both return data the
        ' second overwrites the first.
        Dim certificatAAMC As X509Certificate2 = Teleservices.SMTPUtil.getCertificate("ws.annuaireamc.fr", False)
        If (certificatAAMC Is Nothing) Then
            Dim ldapresult As Byte() = Teleservices.CertificateUtil.getDataLDAP("cn=AC SERVICES APPLICATIFS,ou=0002 391722881,o=GIE SESAM-VITALE,c=FR", "userCertificate;binary", "acr-a.annuaire.sesam-vitale.fr")
            If ldapresult IsNot Nothing Then
                certificatAAMC = New X509Certificate2(ldapresult)
            End If

            ldapresult = Teleservices.CertificateUtil.getDataLDAP("cn=ACR-A SESAM-VITALE,ou=0002 391722881,o=GIE SESAM-VITALE,c=FR", "userCertificate;binary", "acr-a.annuaire.sesam-vitale.fr")
            If ldapresult IsNot Nothing Then
                certificatAAMC = New X509Certificate2(ldapresult)
            End If

        End If

        Dim url As String = ""
        ' Agreement mode or a test card selects the demo host. Trim removes the trailing space in
        ' the production address before adresseService receives it.
        If Teleservices.structures_publiques_generales.encoursagrement = 1 Or structures_publiques_cps.carte_de_test Then
            url = "https://ws.demo.annuaireamc.fr"
        Else
            url = "https://ws.annuaireamc.fr "
        End If
        annuaireAMC.Url = ServiceCommon.adresseService(url.Trim())
        ' Searches the current user's personal store, keeping only certificates valid at this
        ' moment.
        Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
        Dim certificateSignature As X509Certificate2
        Try
            store.Open(OpenFlags.ReadOnly)
            Dim certificates As X509Certificate2Collection = store.Certificates
            Dim foundcertificates As X509Certificate2Collection = certificates.Find(X509FindType.FindByTimeValid, DateTime.Now, False)
            Dim enumerator As X509Certificate2Enumerator = foundcertificates.GetEnumerator
            Dim strCertDistinguished_Name As String
            ' The card's certificates come from the test authorities with a test card or in
            ' agreement mode, as for the URL above; otherwise from the production ones.
            Dim emetteurAC As String = If(Teleservices.structures_publiques_generales.encoursagrement = 1 Or structures_publiques_cps.carte_de_test, "CN=TEST AC IGC-SANTE ", "CN=AC IGC-SANTE ")
            Do While enumerator.MoveNext
                certificateSignature = enumerator.Current
                If certificateSignature.Issuer.Contains(emetteurAC & "ELEMENTAIRE ORGANISATIONS") Then
                    For Each e As X509Extension In certificateSignature.Extensions
                        If e.Oid.Value = "2.5.29.15" Then
                            Dim ext As X509KeyUsageExtension = e
                            If ext.KeyUsages.HasFlag(X509KeyUsageFlags.DigitalSignature) Then
                                clientAAMC = certificateSignature
                                Exit For
                            End If
                        End If
                    Next
                End If

                If certificateSignature.Issuer.Contains(emetteurAC & "FORT PERSONNES") Then
                    For Each e As X509Extension In certificateSignature.Extensions
                        If e.Oid.Value = "2.5.29.15" Then
                            Dim ext As X509KeyUsageExtension = e
                            If ext.KeyUsages.HasFlag(X509KeyUsageFlags.DigitalSignature) Then
                                clientAAMC = certificateSignature
                                Exit For
                            End If
                        End If
                    Next
                End If
                strCertDistinguished_Name = certificateSignature.SubjectName.Name
            Loop
        Catch ex As Exception
        Finally
            store.Close()
        End Try
        ' ServicePointManager settings are process-wide, so the TLS versions and this validation
        ' callback also apply to later HTTPS calls elsewhere in the process. The callback captures
        ' the authority found above.
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        Dim autoriteAAMC As X509Certificate2 = certificatAAMC
        System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(Function(emetteur As Object, certServeur As X509Certificate, chaineServeur As X509Chain, erreursSsl As System.Net.Security.SslPolicyErrors) validerCertificatServeur(certServeur, erreursSsl, autoriteAAMC))
        System.Net.ServicePointManager.Expect100Continue = True
        Dim collection As X509Certificate2Collection = New X509Certificate2Collection
        ' Without a signing certificate nothing is sent, but the global TLS settings above are
        ' already changed.
        If clientAAMC Is Nothing Then
            Return False
        End If
        collection.Add(clientAAMC)

        annuaireAMC.ClientCertificates.Add(clientAAMC)

        Dim inspector = New AnnuaireMessageInspector()

        Dim requete = New InputData()

        ' Because + binds tighter than &, the minor part is formatted first; for example, version
        ' 3.5 gives "3.05".
        Dim versionLogiciel As String = My.Application.Info.Version.Major & "." + My.Application.Info.Version.Minor.ToString("00")
            requete.requete = New fr.annuaireamc.ws.Requete()
            requete.requete.version = "R01"
            ' A 14-digit local timestamp, year first, down to seconds.
            requete.requete.date_demande = DateTime.Now.ToString("yyyyMMddHHmmss")
            requete.requete.editeur = structures_publiques_generales.nomEditeur
            requete.requete.logiciel = Teleservices.structures_publiques_generales.nomApplication

            requete.requete.version_logiciel = versionLogiciel

            requete.adressage = New Adressage()
            requete.adressage.numero_amc = numero_amc
            requete.adressage.code_type_convention = code_type_convention
            requete.adressage.code_csr = code_csr
        requete.adressage.domaine_conventionnel = getDomainePS(structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields(CPS_CODE_SPECIALITE))
        ' horsTP selects code_service FHP; otherwise FTP is sent.
        If (horsTP = True) Then
            requete.adressage.code_service = "FHP"
        Else
            requete.adressage.code_service = "FTP"
        End If
            requete.adressage.code_norme_service = "DRE"
            requete.adressage.version_norme_service = "V1.0"

            requete.typage = New Typage()
            requete.typage.type_adresse = New String() {"MEL"}

        Try
            ' The request is written before sending and the response after. Both files are
            ' overwritten on each call.
            exporterVersLog(Application.StartupPath & "/TLSI/AnnuaireAMCRequest.xml", requete, GetType(InputData), Nothing)
            Dim rep = annuaireAMC.search(requete)
            serializeToFile(Application.StartupPath & "/TLSI/AnnuaireResponse.xml", rep, "https://qualiflps.services-ps.ameli.fr/lps")
            ' Return code 9 reaches the final False. For code 3, answering Yes sets the cancel
            ' flag and returns False, and answering No also ends at the final False. Any other
            ' code reads resultats.
            If rep.etat_demande.code_retour = 9 Then
            ElseIf rep.etat_demande.code_retour = 3 Then
                If MsgBox("Trop de résultats, souhaitez vous affiner vos critères de recherche ?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
                    annuaireAnnulerRecherche = True
                    Return False
                End If
            Else
                If rep.resultats.Length = 0 Then
                    Return False
                ElseIf rep.resultats.Length = 1 And GetPrivateProfileint("general", "afficheconventionunique", 0, tcecini) = 0 Then
                    resultat_annuaire = rep.resultats(0)
                    Return True
                Else

                    ' The form is shown to be filled and then hidden, because ShowDialog throws on
                    ' a form that is already visible. ShowDialog then blocks until the user closes
                    ' the choice.
                    Dim dialogchoix = New choixconvention
                    dialogchoix.Show()
                    dialogchoix.windicechoixcomp = 0
                    dialogchoix.wcontchoixcomp = ""
                    Dim x = dialogchoix.remplirlistecompDeResultats(rep.resultats, dialogchoix, dialogchoix.lv1, "")
                    res = x
                    dialogchoix.Visible = False
                    dialogchoix.ShowDialog()
                    risGetReponseDmt = dialogchoix.wcontchoixcomp
                    ' windicechoixcomp is read as 1-based; picking 2 gives resultats(1). If it
                    ' stays at its initial 0, index -1 throws, and the general handler logs the
                    ' error and returns False.
                    resultat_annuaire = rep.resultats(dialogchoix.windicechoixcomp - 1)

                    Return True
                End If

            End If
            interface_entree_generale_librairie.Log("Fin service Annuaire OK")
        Catch ex As FaultException
            Dim message = ""
            ' Fault lines are semicolon-separated (timestamp, REQUETE, ERR, label, detail) and
            ' appended to FisiAnnuaireAMC.log.
            Dim libelleErreurSecu = ServiceCommon.GetMessageFault(ex, message)
            Dim messagefault = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & libelleErreurSecu & ";" & message & vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiAnnuaireAMC.log", messagefault, True)
            Return False

        Catch ex As CommunicationObjectAbortedException
            Return False

        Catch ex As CommunicationException
            Dim messagedmt = ex.Message

            ' A public host is pinged with a 500 ms timeout. A failed status or any ping exception
            ' replaces the message with a connectivity hint, and success keeps ex.Message.
            Dim myPing As New System.Net.NetworkInformation.Ping
            Dim reply As System.Net.NetworkInformation.PingReply
            Try
                reply = myPing.Send("google.fr", 500)
                If reply.Status = System.Net.NetworkInformation.IPStatus.Success Then

                Else
                    messagedmt = "Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
                End If
            Catch exi As Exception
                messagedmt = "Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
            End Try

            ' Communication errors and general errors are both appended to FisiDMT.log, the former
            ' tagged with the national CPS identifier.
            Dim messagelog = Now.ToLongDateString + ": cps = " + ServiceCommon.id_National & " : erreur = " & messagedmt & vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiDMT.log", messagelog, True)
            Return False
        Catch ex As Exception
            Dim messageerreur = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & ex.Message & vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiDMT.log", messageerreur, True)
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The parameter is untyped, so Substring and Insert are late-bound. Input shorter than eight
    ''' characters throws.
    ''' </summary>
    Private Function getDateDMT(ByVal dateNaissance) As String
        Return dateNaissance.Substring(0, 8).insert(4, "-").insert(7, "-")
    End Function

    ''' <summary>
    ''' Server certificate check used by the process-wide callback. A certificate without policy
    ''' errors passes directly. A certificate with only chain errors passes when the downloaded
    ''' authority appears in its rebuilt chain.
    ''' </summary>
    Private Function validerCertificatServeur(ByVal certServeur As X509Certificate, ByVal erreursSsl As System.Net.Security.SslPolicyErrors, ByVal autorite As X509Certificate2) As Boolean
        If erreursSsl = System.Net.Security.SslPolicyErrors.None Then
            Return True
        End If
        ' SslPolicyErrors is a flag set, so chain errors combined with a name mismatch differ from
        ' RemoteCertificateChainErrors and are rejected. A missing authority or certificate is
        ' also rejected.
        If erreursSsl <> System.Net.Security.SslPolicyErrors.RemoteCertificateChainErrors OrElse autorite Is Nothing OrElse certServeur Is Nothing Then
            Return False
        End If
        Using chaine As New X509Chain()
            chaine.ChainPolicy.ExtraStore.Add(autorite)
            ' The authority is offered as an extra store with unknown roots allowed and no
            ' revocation lookup, so the chain can build without it being installed.
            chaine.ChainPolicy.RevocationMode = X509RevocationMode.NoCheck
            chaine.ChainPolicy.VerificationFlags = X509VerificationFlags.AllowUnknownCertificateAuthority
            If Not chaine.Build(New X509Certificate2(certServeur)) Then
                Return False
            End If
            ' Thumbprints are compared ignoring case; a match anywhere in the chain accepts the
            ' certificate.
            For Each element As X509ChainElement In chaine.ChainElements
                If String.Equals(element.Certificate.Thumbprint, autorite.Thumbprint, StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If
            Next
        End Using
        Return False
    End Function



    ''' <summary>
    ''' Loads a response document, from the given path or from DMTResponse.xml under TLSI, and walks
    ''' the children of its first SI_INFOMT element by tag name.
    ''' </summary>
    Public Sub handle_Annuaire_response(Optional ByVal path_reponse As String = Nothing)
        Dim xmlAnnuaireResult As New XmlDocument
        ' Under Option Compare Text, comparing with Nothing treats it as an empty string, so both
        ' Nothing and "" load the default file.
        If (path_reponse <> Nothing) Then
            xmlAnnuaireResult.Load(path_reponse)
        Else
            xmlAnnuaireResult.Load(My.Application.Info.DirectoryPath & "\" & "TLSI" & "\" & "DMTResponse.xml")
        End If

        Dim xnList As XmlNodeList = xmlAnnuaireResult.DocumentElement.GetElementsByTagName("SI_INFOMT")

        ' A document without SI_INFOMT gives Nothing here, and reading ChildNodes then throws.
        Dim xnParent As XmlNode = xnList(0)
        For Each xn As XmlNode In xnParent.ChildNodes
            ' Local names are upper-cased, so namespace prefixes and letter case do not affect
            ' matching.
            Select Case xn.LocalName.ToUpper()
                Case "DECLARATION"
                    For Each xnsi As XmlNode In xn.ChildNodes
                        Select Case xnsi.LocalName.ToUpper()
                            Case "ORGANISME"
                                For Each xnchild As XmlNode In xnsi.ChildNodes
                                    Select Case xnchild.LocalName.ToUpper()
                                        Case "GRANDREGIME"
                                        Case "ORGANISME"
                                        Case "NOM"
                                        Case Else
                                    End Select
                                Next
                            Case "DATENAI"

                        End Select
                    Next
                Case "TEMPS"

            End Select
        Next
    End Sub
End Module
''' <summary>
''' WCF endpoint behavior that installs itself as a client message inspector. It takes effect only
''' once added to an endpoint's behaviors, which triggers ApplyClientBehavior.
''' </summary>
Public Class AnnuaireMessageInspector
    Implements IEndpointBehavior, IClientMessageInspector
    Public RequestMessage As String
    Public ResponseMessage As String
    Public Sub ApplyClientBehavior(ByVal endpoint As ServiceEndpoint, ByVal clientRuntime As ClientRuntime) Implements IEndpointBehavior.ApplyClientBehavior

        clientRuntime.MessageInspectors.Add(Me)
    End Sub

    Public Sub AddBindingParameters(ByVal endpoint As ServiceEndpoint, ByVal bindingParameters As BindingParameterCollection) Implements IEndpointBehavior.AddBindingParameters

    End Sub

    Public Sub ApplyDispatchBehavior(ByVal endpoint As ServiceEndpoint, ByVal endpointDispatcher As EndpointDispatcher) Implements IEndpointBehavior.ApplyDispatchBehavior

    End Sub

    Public Sub Validate(ByVal endpoint As ServiceEndpoint) Implements IEndpointBehavior.Validate

    End Sub

    Public Sub AfterReceiveReply(ByRef reply As System.ServiceModel.Channels.Message, ByVal correlationState As Object) Implements IClientMessageInspector.AfterReceiveReply
        ' Each reply overwrites MessageSOAPRecu.xml under TLSI.
        Dim soapxml2 = XDocument.Parse(reply.ToString())
        soapxml2.Save(Application.StartupPath + "/TLSI/MessageSOAPRecu.xml")
    End Sub

    ''' <summary>
    ''' Rebuilds the outgoing message without its SOAP 1.2 Header element. First throws when no such
    ''' element exists, for example with a SOAP 1.1 envelope.
    ''' </summary>
    Public Function BeforeSendRequest(ByRef request As System.ServiceModel.Channels.Message, ByVal channel As IClientChannel) As Object Implements IClientMessageInspector.BeforeSendRequest

        request.Headers.Clear()
        Dim messageXml As String = request.ToString()
        Dim xDoc As XDocument = XDocument.Parse(messageXml)
        Dim ns As XNamespace = "http://www.w3.org/2003/05/soap-envelope"
        Dim xheader As XElement = xDoc.Descendants(ns + "Header").First
        xheader.Remove()

        Dim str As MemoryStream = New MemoryStream
        xDoc.Save(str, SaveOptions.DisableFormatting)
        xDoc.Save(Application.StartupPath + "/TLSI/MessageSOAPEnvoyeComplet.xml")
        ' The stream is rewound after saving; otherwise the reader would start at its end and find
        ' no XML. The new message keeps the version of the original, which is read before request
        ' is replaced.
        str.Position = 0
        Dim xmlreader3 As XmlReader = XmlReader.Create(str)
        request = Message.CreateMessage(xmlreader3, Int32.MaxValue, request.Version)


        ' RequestMessage holds the rebuilt message. Returning Nothing means AfterReceiveReply
        ' receives Nothing as correlationState.
        Me.RequestMessage = request.ToString()
        Dim soapxml = XDocument.Parse(RequestMessage)
        soapxml.Save(Application.StartupPath + "/TLSI/MessageSOAPEnvoye.xml")
        Return Nothing
    End Function
End Class
End Namespace
