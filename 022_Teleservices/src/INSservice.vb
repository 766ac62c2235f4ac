Option Compare Text
Imports Teleservices.Structures_publiques_services
Imports Teleservices.ServiceIDIR
Imports Teleservices.interneTeleservice
Imports Teleservices.fonctionsCommunes
Imports System.Text.RegularExpressions
Imports System.ServiceModel
Imports System.Xml
Public Module INSservice
    ''' <summary>
    ''' Form whose Invoke runs the callbacks on its thread; verifierINS and interrogerINS overwrite
    ''' it with their own argument on each call, so it is Nothing whenever the caller passes no
    ''' form.
    ''' </summary>
    Public frmSync As Form
    Public Event adr_exit()
    ''' <summary>
    ''' Last answer seen; handle_INS_response, handle_INS_response_verif and gereErreur each replace
    ''' it with a new instance, and code "00" is the success value every caller tests.
    ''' </summary>
    Public ins_assure As INDIVIDU_INS
    ''' <summary>
    ''' Chooses the card-based search (True) or the direct search on identity traits (False) in
    ''' interrogerINS, is passed to common_service_initialization, and sets the access-type line
    ''' written by logResult.
    ''' </summary>
    Public useVitale As Boolean
    ''' <summary>
    ''' When True, service and communication failures are also written as a small &lt;errors&gt; XML
    ''' document that overwrites INSResponse.xml, so a caller reading that file sees the error in
    ''' place of an answer.
    ''' </summary>
    Public directCall As Boolean
    Public regexNom As New Regex("(('?[A-Z]+('| )?)*-{0,2}([A-Z]+('| )?)*)*")
    ''' <summary>
    ''' Identity traits sent by the direct search; its Prenom array is replaced on every pass of the
    ''' first-name loop, and its NomNaissance is what afficheResultINS passes when it downgrades a
    ''' stored status.
    ''' </summary>
    Public insBENEC As ServiceICIR.TraitsDIdentite1
    ''' <summary>
    ''' Identity sent as IndividuVerifie in the check request; verifierINS reads it right after
    ''' teleservices_lib_dmp.initVerifPatientINS and stops with a popup when INSFourni carries no
    ''' number.
    ''' </summary>
    Public ins_verif As New ServiceIDIR.Individu
    ''' <summary>
    ''' First names tried one at a time by the direct search, then all of them joined by spaces on a
    ''' final pass.
    ''' </summary>
    Public prenoms() As String
    ''' <summary>
    ''' Patient key passed to every teleservices_lib_dmp status, history and error call, and written
    ''' in the log block by handle_INS_response.
    ''' </summary>
    Public numPatientBase As String
    ''' <summary>
    ''' Identity document type copied into ins_assure.TypeValidation by handle_INS_response;
    ''' interrogerINS first loads it from the stored status and may overwrite it with the choice
    ''' made in Form_INS_CHOIX.
    ''' </summary>
    Public typeDocumentIdentite As String
    ''' <summary>
    ''' Level of trust of the identity document last chosen (Form_INS_CHOIX.getNiveauDoc).
    ''' </summary>
    Public niveauconfiance As Integer
    Dim commandlineargs() As String 'make global as may need to pass it later from above
    Public datereference As String
    ''' <summary>
    ''' When True, the daily cache is not read and the service is always called; the fresh answer is
    ''' still written to the cache file.
    ''' </summary>
    Public forcerAppelDuService As Boolean = False
    Private messagecompletude As String = ""
    Private noreq As Long = 0
    Private messageerreur As String = ""
    Private messagelog As String = ""
    Private loadingform As Boolean = True
    Public initOK As Boolean = False
    ''' <summary>
    ''' Silent mode: no dialog is shown, gereErreur returns at once and leaves ins_assure as it was,
    ''' and results only reach the methode callback.
    ''' </summary>
    Public verificationSeulementSansInterface As Boolean = False

    ''' <summary>
    ''' Builds the card-search beneficiary from the shared globals date_Naissance, rang,
    ''' NIR_Beneficiaire and NIR_Assure; only the birth name comes from the argument, so the search
    ''' by usual name reuses every other field unchanged.
    ''' </summary>
    Function Create_beneficiaireINS(nom_naissance As String) As ServiceICIR.Beneficiaire

        Create_beneficiaireINS = New ServiceICIR.Beneficiaire
        Create_beneficiaireINS.NomNaissance = nom_naissance
        ' An empty name is turned into Nothing so the field is left unset rather than sent as an
        ' empty string.
        If Create_beneficiaireINS.NomNaissance = "" Then Create_beneficiaireINS.NomNaissance = Nothing
        Create_beneficiaireINS.DateNaissance = getDateText_YYYY_MM_DD_FromXMLDate(date_Naissance)
        Create_beneficiaireINS.RangNaissance = rang
        ' The beneficiary's own matricule is added only when a beneficiary NIR is known, while the
        ' insured person's matricule (without its key) is always set.
        If NIR_Beneficiaire.Length > 0 Then
            Create_beneficiaireINS.MatriculeIndividu = New ServiceICIR.Matricule
            Create_beneficiaireINS.MatriculeIndividu.NumIdentifiant = NIR_Beneficiaire
        End If
        Create_beneficiaireINS.MatriculeOD = New ServiceICIR.Matricule
        Create_beneficiaireINS.MatriculeOD.NumIdentifiant = NIR_Assure
    End Function
    ''' <summary>
    ''' Checks the INS stored for numPatientBase against the service, reusing today's cached answer
    ''' when one exists; a cancelled confirmation dialog or a failed initialisation leaves without
    ''' calling methode.
    ''' </summary>
    Sub verifierINS(Optional methode As BasicCallbackMethode = Nothing, Optional frmSync As Form = Nothing, Optional bar As ProgressBar = Nothing)
        Try
            INSservice.frmSync = frmSync
            ' Holds a Boolean in an Object; each "If affiche_progress" converts it back, and the
            ' bar is only touched when a ProgressBar was passed.
            Dim affiche_progress As Object = bar IsNot Nothing
            Dim nom_dossier = My.Application.Info.DirectoryPath + "\TLSI\Reponses_INS\"
            If Not IO.Directory.Exists(nom_dossier) Then IO.Directory.CreateDirectory(nom_dossier)
            Dim DirInfo As New IO.DirectoryInfo(nom_dossier)
            ' Deletes every file last written before midnight today, so the cache folder keeps
            ' only answers obtained today.
            Dim all_files() As IO.FileInfo = DirInfo.GetFiles
            For Each bdfile As IO.FileInfo In all_files
                If bdfile.LastWriteTime.CompareTo(Date.Today) < 0 Then
                    bdfile.Delete()
                End If
            Next
            ' Today's date is turned into a text of four-digit year, two-digit month and two-digit
            ' day with no separators, which ends the cache file name.
            Dim date_courante = CDate(getDateText_YYYY_MM_DD_From_DD_MM_YYYY(Date.Now))
            Dim annnee_courante As String = Format(date_courante.Year, "0000") + Format(date_courante.Month, "00") + Format(date_courante.Day, "00")

            Dim date_naissance_fordate = videsinothing(date_Naissance)
            ' A birth date written jj/mm/aaaa is rebuilt as aaaammjj followed by six zeros: Mid
            ' takes the year at position 7, the month at 4 and the day at 1, reading
            ' date_Naissance itself rather than the converted copy.
            If date_naissance_fordate.Contains("/") Then
                date_naissance_fordate = Mid(date_Naissance, 7, 4) + Mid(date_Naissance, 4, 2) + Mid(date_Naissance, 1, 2) + "000000"
            End If
            ' The same insured NIR, key, birth date, rank and day always give the same file, so
            ' beneficiaries sharing an insured NIR are told apart by birth date and rank.
            Dim nom_fic = NIR_Assure + cle_NIR_Assure + date_naissance_fordate + rang + annnee_courante
            Dim doc As New XmlDocument
            Dim fic = nom_dossier + nom_fic + ".xml"
            If affiche_progress Then bar.Value = 40
            ' A cached answer is reused only when it has a Temps element in the "urn:ir:si_infomt"
            ' namespace whose date is today or later (DateDiff in days >= 0); otherwise the code
            ' falls through to a live call.
            If Not forcerAppelDuService Then
                Try
                    If IO.File.Exists(fic) Then
                        If affiche_progress Then bar.Value = 50

                        doc.Load(fic)
                        Dim liste_element = doc.GetElementsByTagName("Temps", "urn:ir:si_infomt")
                        If liste_element.Count = 0 Then
                            liste_element = doc.GetElementsByTagName("Temps", "urn:ir:si_infomt")
                        End If
                        If liste_element.Count > 0 Then
                            Dim element1 As XmlElement = DirectCast(liste_element(0), Xml.XmlElement)
                            Dim lms1 As String = element1.InnerText
                            Dim date_document = CDate(lms1)
                            If DateDiff(DateInterval.Day, Today, date_document) >= 0 Then
                                If affiche_progress Then bar.Value = 80
                                ' The cached answer is copied to INSResponse.xml so that later
                                ' readers of that file see the same content as after a live call.
                                doc.Save(Application.StartupPath + "/TLSI/INSResponse.xml")
                                If affiche_progress Then bar.Value = 100
                                ' On a cache hit the cached response is parsed and its result
                                ' handled before this method exits.
                                handle_INS_response_verif(fic)
                                If verificationSeulementSansInterface Then
                                    If Not methode Is Nothing Then
                                        If frmSync Is Nothing Then
                                            methode.Invoke()
                                        Else
                                            frmSync.Invoke(methode)
                                        End If
                                    End If
                                Else
                                    afficheResultINS_verif(methode, Nothing)
                                End If
                                statutIMT_exec = statutIMTType.NonLancé
                                Exit Sub
                            End If
                        End If

                    End If
                Catch ex As Exception
                    Dim message As String
                    If ex.InnerException Is Nothing Then
                        message = "exception dans appeler INS : " + ex.Message + " " + ex.StackTrace
                    Else
                        message = "exception dans appeler INS : " + ex.Message + " " + ex.InnerException.Message + " " + ex.StackTrace
                    End If
                    interneTeleservice.Log(message)
                End Try
            End If
            Dim clientINS As New ServiceIDIR.DIRServiceClient
            ' Array of exactly one assertion, created empty here and passed unchanged into the
            ' request.
            Dim assertions = New ServiceIDIR.AssertionType(0) {}
            assertions(0) = New ServiceIDIR.AssertionType
            Dim numpartie As Int64 = 0
            ' Start-of-request log line, for example
            ' "jj/mm/aaaa;hh:mm:ss:ff;REQUETE;DEB;00000000PRATICIEN:<id_National>;": the part
            ' number is formatted on eight digits and runs straight into "PRATICIEN:" with no
            ' separator.
            Dim chaine_droits As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;DEB;" + Format(numpartie, "00000000") + "PRATICIEN:" + id_National + ";" + vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", chaine_droits, True)
            If GetPrivateProfileint("FisiHRI", "tracexmlrq", 0, tcecini) = 1 Then
            End If
            Dim compte As String
            Dim cle As String
            compte = ""
            ' The account is the practitioner NIR when it is set. Otherwise, in replacement mode
            ' outside IXRANIX, it is "9" followed by id_National, and the key switches to the
            ' replacement identifier.
            cle = identifiant_Type + cle_Identifiant_Type
            ' Example: with no practitioner NIR, replacement mode 1 and id_National "12345",
            ' compte becomes "912345" and is left-padded to "000000912345" below; when no branch
            ' sets it, twelve zeros are sent.
            If NIR_Praticien.Length > 0 Then
                compte = NIR_Praticien
            Else
                If nomApplication <> "IXRANIX" Then
                    If moderemplacement = 1 Then
                        compte = "9" + id_National
                        cle = identremplace + cleidentremplace
                    End If
                End If
            End If
            ' A False result leaves the method silently: no log line, no popup and no callback.
            Dim res = common_service_initialization(clientINS.Endpoint, useVitale, cle, code_specialite, type_Id_National + id_National, compte.PadLeft(12, "0"), compteur, G_resCPS, G_resVitale, "", False)
            If Not res Then Exit Sub
            If affiche_progress Then bar.Value = 50
            ' Built after the initialisation; the fault handler below reads its Id and
            ' LPS.Instance.
            Dim contexteLPS = createCustomContexteLPS()
            If affiche_progress Then bar.Value = 60
            Try
                'cle bam ?
                Dim bam = Create_Bam(type_Id_National + id_National, False)
                bam.COUVERTURE = New Couverture
                teleservices_lib_dmp.initVerifPatientINS(numPatientBase)
                If ins_verif.INSFourni.IdIndividu.NumIdentifiant = "" Then
                    teleservices_librairie.afficherPopUp("Aucun INS stocké pour le patient séléctionné", popupErreurType.erreur)
                    Exit Sub
                End If
                Dim doInterrogation As Boolean = True
                ' In silent mode no dialog is shown and the check always runs; otherwise Cancel on
                ' Form_INS leaves without a call and without a callback.
                If Not verificationSeulementSansInterface Then
                    Dim myForm As New Form_INS(Nothing, "verification", ins_verif)
                    myForm.ShowDialog()
                    doInterrogation = IIf(myForm.DialogResult = System.Windows.Forms.DialogResult.OK, True, False)
                End If
                If doInterrogation Then
                    Dim requette As Object = New ServiceIDIR.Requete()
                    requette.IndividuVerifie = ins_verif
                    ' The request is written to testINS.xml before it is sent. The answer is then
                    ' written twice: to INSResponse.xml, which handle_INS_response_verif reads
                    ' when given no path, and to the cache file used by later calls today.
                    Dim test_INS = New ServiceIDIR.verifierInsAvecTraitsIdentite(assertions, contexteLPS, createMessageID(), bam, requette)
                    serializeToFile(Application.StartupPath + "/TLSI/testINS.xml", test_INS, "https://qualiflps.services-ps.ameli.fr/lps")

                    Dim resultat = clientINS.verifierInsAvecTraitsIdentite(test_INS)
                    serializeToFile(Application.StartupPath + "/TLSI/INSResponse.xml", resultat, "https://qualiflps.services-ps.ameli.fr/lps")
                    serializeToFile(fic, resultat, "https://qualiflps.services-ps.ameli.fr/lps")
                    handle_INS_response_verif()
                Else
                    Exit Sub
                End If
                If affiche_progress Then bar.Value = 100
                ' In silent mode only the callback runs, through frmSync.Invoke when a form was
                ' given so it executes on that form's thread; otherwise afficheResultINS_verif
                ' shows the result.
                If verificationSeulementSansInterface Then
                    If Not methode Is Nothing Then
                        If frmSync Is Nothing Then
                            methode.Invoke()
                        Else
                            frmSync.Invoke(methode)
                        End If
                    End If
                Else
                    afficheResultINS_verif(methode, Nothing)
                End If


            Catch ex As ServiceModel.FaultException
                Dim code As String = ""
                Dim texteErreur As String = GetMessageFault(ex, code)
                chaine_droits = Date.Now.ToLongDateString + ": message id = " + contexteLPS.Id + ": cps = " + id_National + ": lpsInst = " + contexteLPS.LPS.Instance + " : erreur = " + texteErreur + "PRATICIEN:" + id_National + ";" + vbNewLine
                My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", chaine_droits, True)

                If directCall Then
                    Dim utf8enc As New Text.UTF8Encoding(True)
                    ' File number 98 is opened in Output mode, which truncates INSResponse.xml, so
                    ' the error document fully replaces any earlier answer.
                    FileOpen(98, Application.StartupPath + "\TLSI\INSResponse.xml", OpenMode.Output)
                    PrintLine(98, "<?xml version=""1.0"" encoding=""ISO8859-1"" ?>")
                    PrintLine(98, "<errors>")
                    'dire que le service idir retourne un code special quand revovation droits
                    PrintLine(98, "     <error>")
                    PrintLine(98, "         <code>" + code + "</code>")
                    PrintLine(98, "         <message>" + texteErreur + "</message>")
                    PrintLine(98, "     </error>")
                    PrintLine(98, "</errors>")
                    FileClose(98)
                Else
                    gereErreur(texteErreur, code)
                End If
                Exit Sub
            Catch ex As Threading.ThreadAbortException
            Catch ex As Exception
                ' Rethrows every other exception to the outer handlers, which sort network
                ' failures, assertion errors and the rest.
                Throw
            End Try

        Catch ex As ServiceModel.CommunicationObjectAbortedException

        Catch ex As ServiceModel.CommunicationException

            ' A 500 ms ping tells a dead connection from a service error: a failed reply or any
            ' ping exception replaces the service message with the connection message.
            Dim texteErreur = ex.Message
            Dim ping = New System.Net.NetworkInformation.Ping
            Try
                Dim reply = ping.Send("google.fr", 500)
                If reply.Status <> System.Net.NetworkInformation.IPStatus.Success Then
                    texteErreur = "Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
                End If
            Catch ex1 As Exception
                texteErreur = "Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
            End Try
            Dim message2 = Date.Now.ToLongDateString + ": cps = " + id_National + " : erreur = " + texteErreur + "PRATICIEN:" + id_National + ";" + vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", message2, True)
            ' Unlike the fault case, gereErreur runs below whether or not the error file was
            ' written, and the file's code element is left empty.
            If directCall Then
                Dim utf8enc As New Text.UTF8Encoding(True)
                FileOpen(98, Application.StartupPath + "\TLSI\INSResponse.xml", OpenMode.Output)
                PrintLine(98, "<?xml version=""1.0"" encoding=""ISO8859-1"" ?>")
                PrintLine(98, "<errors>")
                'dire que le service idir retourne un code special quand revovation droits
                PrintLine(98, "     <error>")
                PrintLine(98, "         <code></code>")
                PrintLine(98, "         <message>" + texteErreur + "</message>")
                PrintLine(98, "     </error>")
                PrintLine(98, "</errors>")
                FileClose(98)
            Else
            End If
            gereErreur(texteErreur)
        Catch ex As Threading.ThreadAbortException
            Dim message = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;Thread AbortedPRATICIEN:" + id_National + ";" + vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", message, True)

            gereErreur()
        Catch ex As TLSi_AssertionLibrary.AssertionException
            Dim message = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;" + ex.Message + "PRATICIEN:" + id_National + ";" + vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", message, True)

            gereErreur(ex.ToString)
        Catch ex As Exception

            Dim message = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;" + ex.Message + "PRATICIEN:" + id_National + ";" + vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", message, True)
            gereErreur(ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' True when either injection setting in the ini file equals 1; Or evaluates both reads.
    ''' </summary>
    Function getInjection() As Boolean
        Dim valeur1 As Object = GetPrivateProfileint("agrement", "injectionINS1", 0, tcecini)
        Dim valeur2 As Object = GetPrivateProfileint("agrement", "injectionINS2", 0, tcecini)
        Return valeur1 = 1 Or valeur2 = 1
    End Function

    ''' <summary>
    ''' Searches the INS, either from the Vitale card (useVitale) or from the traits in insBENEC,
    ''' reusing today's cached answer when present. callback_valide runs when the identity is marked
    ''' validated from a chosen document without any service call.
    ''' </summary>
    Sub interrogerINS(Optional methode As BasicCallbackMethode = Nothing, Optional frmSync As Form = Nothing, Optional callback_valide As BasicCallbackMethode = Nothing, Optional bar As ProgressBar = Nothing)
        Try
            INSservice.frmSync = frmSync
            Dim affiche_progress As Object = bar IsNot Nothing
            Dim nom_dossier = My.Application.Info.DirectoryPath + "\TLSI\Reponses_INS\"
            If Not IO.Directory.Exists(nom_dossier) Then IO.Directory.CreateDirectory(nom_dossier)
            Dim DirInfo As New IO.DirectoryInfo(nom_dossier)
            Dim all_files() As IO.FileInfo = DirInfo.GetFiles
            For Each bdfile As IO.FileInfo In all_files
                If bdfile.LastWriteTime.CompareTo(Date.Today) < 0 Then
                    bdfile.Delete()
                End If

            Next
            Dim date_courante = CDate(getDateText_YYYY_MM_DD_From_DD_MM_YYYY(Date.Now))
            Dim annnee_courante As String = Format(date_courante.Year, "0000") + Format(date_courante.Month, "00") + Format(date_courante.Day, "00")
            Dim date_naissance_fordate = videsinothing(date_Naissance)
            If date_naissance_fordate.Contains("/") Then
                date_naissance_fordate = Mid(date_Naissance, 7, 4) + Mid(date_Naissance, 4, 2) + Mid(date_Naissance, 1, 2) + "000000"
            End If
            Dim nom_fic = NIR_Assure + cle_NIR_Assure + date_naissance_fordate + rang + annnee_courante
            Dim doc As New XmlDocument
            Dim fic = nom_dossier + nom_fic + ".xml"
            If affiche_progress Then bar.Value = 40
            If Not forcerAppelDuService Then
                Try
                    If IO.File.Exists(fic) Then
                        If affiche_progress Then bar.Value = 50
                        doc.Load(fic)
                        Dim liste_element = doc.GetElementsByTagName("Temps", "urn:ir:si_infomt")
                        If liste_element.Count = 0 Then
                            liste_element = doc.GetElementsByTagName("Temps", "urn:ir:si_infomt")
                        End If
                        If liste_element.Count > 0 Then
                            Dim element1 As XmlElement = DirectCast(liste_element(0), Xml.XmlElement)
                            Dim lms1 As String = element1.InnerText
                            Dim date_document = CDate(lms1)
                            If DateDiff(DateInterval.Day, Today, date_document) >= 0 Then
                                If affiche_progress Then bar.Value = 80
                                doc.Save(Application.StartupPath + "/TLSI/INSResponse.xml")
                                If affiche_progress Then bar.Value = 100
                                ' On a cache hit the answer is parsed and stored, but this method
                                ' leaves without showing it and without calling methode.
                                handle_INS_response(fic)
                                Exit Sub
                            End If
                        End If

                    End If
                Catch ex As Exception
                    Dim message As String
                    If ex.InnerException Is Nothing Then
                        message = "exception dans appeler INS : " + ex.Message + " " + ex.StackTrace
                    Else
                        message = "exception dans appeler INS : " + ex.Message + " " + ex.InnerException.Message + " " + ex.StackTrace
                    End If
                    interneTeleservice.Log(message)
                End Try
            End If
            Dim clientINS As New ServiceICIR.CIRServiceClient
            Dim assertions = New ServiceICIR.AssertionType(0) {}
            Dim chaine_droits As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;INTERROGATION ;PRATICIEN:" + id_National + ";" + vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", chaine_droits, True)
            If GetPrivateProfileint("FisiHRI", "tracexmlrq", 0, tcecini) = 1 Then
            End If
            ' The card serial number loses its leading zeros and is left-padded to twelve digits:
            ' "0042" becomes "42", then "000000000042".
            Dim compte As String = numserie.ToString.TrimStart("0"c).PadLeft(12, "0")
            Dim cle As String
            ' The key switches to the replacement identifier only in replacement mode 1 and only
            ' when nomApplication is not the name tested here.
            cle = identifiant_Type + cle_Identifiant_Type
            If nomApplication <> "IXRANIX" Then
                If moderemplacement = 1 Then
                    cle = identremplace + cleidentremplace
                End If
            End If

            Dim res = common_service_initialization(clientINS.Endpoint, useVitale, cle, code_specialite, type_Id_National + id_National, compte, compteur, G_resCPS, G_resVitale, "", False)
            If Not res Then Exit Sub
            If affiche_progress Then bar.Value = 50
            Dim contexteLPS = createCustomContexteLPS()
            If affiche_progress Then bar.Value = 60
            Try
                ' Defaults to the document recorded with the stored identity status (Item2 of the
                ' returned tuple), or stays empty when no teleservices_lib_dmp is available.
                typeDocumentIdentite = ""
                If Not teleservices_lib_dmp Is Nothing Then
                    typeDocumentIdentite = teleservices_lib_dmp.getStatutIdentite(numPatientBase).Item2
                End If
                'cle bam ?
                Dim bam = Create_Bam(type_Id_National + id_National, False)
                ' customBamINS removes the keys and the regime, organisme and centre fields from
                ' the coverage before the search.
                bam = customBamINS(bam)
                If useVitale Then

                    'appel avec carte vitale
                    If verificationSeulementSansInterface Then
                    Else
                        ' OK keeps the chosen document type and goes on to the call. Cancel with a
                        ' document type chosen marks the identity validated, runs callback_valide
                        ' and leaves without calling the service. Cancel with nothing chosen just
                        ' leaves.
                        Dim form_choix = New Form_INS_CHOIX(False)
                        form_choix.ShowDialog()
                        If form_choix.DialogResult = DialogResult.OK Then
                            typeDocumentIdentite = form_choix.combo_choix.Text
                        Else
                            If form_choix.combo_choix.Text.Length > 0 Then
                                If Not teleservices_lib_dmp Is Nothing Then
                                    teleservices_lib_dmp.setStatutIdentite(statutIdentite.Validee, numPatientBase, form_choix.combo_choix.Text)
                                End If
                                ' And evaluates both tests; any exception raised by the callback
                                ' is ignored.
                                If frmSync IsNot Nothing And callback_valide IsNot Nothing Then
                                    Try
                                        frmSync.Invoke(callback_valide)
                                    Catch
                                    End Try

                                End If

                                Exit Sub
                            Else
                                Exit Sub
                            End If

                        End If
                    End If
                    ' When no birth name is known, the usual name of card beneficiary 1 is used
                    ' and also kept in nom_patronymique for later calls.
                    If nom_patronymique = "" Then nom_patronymique = vitale.benef(1).Fields(VITALE_NOM_USUEL)
                    Dim beneficiaire = Create_beneficiaireINS(nom_patronymique)
                    Dim insRequest = New ServiceICIR.rechercherInsAvecCarteVitale(assertions, contexteLPS, createMessageID(), bam, beneficiaire)
                    Dim statut As Object = GetPrivateProfileint("agrement", "injectionINS1", 0, tcecini)
                    ' In injection mode the request is saved to testINS.xml, the call is tried
                    ' with any error ignored and its answer dropped, and the popup waits for the
                    ' user. handle_INS_response then reads whatever file is at INSResponse.xml.
                    If statut = 1 Then
                        serializeToFile(Application.StartupPath + "/TLSI/testINS.xml", insRequest, "https://qualiflps.services-ps.ameli.fr/lps")
                        Try
                            Dim resultat1 = clientINS.rechercherInsAvecCarteVitale(insRequest)
                        Catch ex As Exception

                        End Try
                        teleservices_librairie.afficherPopUp("Injecter le fichier et appuyer sur ok", popupErreurType.erreur)
                    Else
                        Dim resultat1 = clientINS.rechercherInsAvecCarteVitale(insRequest)
                        serializeToFile(Application.StartupPath + "/TLSI/INSResponse.xml", resultat1, "https://qualiflps.services-ps.ameli.fr/lps")
                        serializeToFile(fic, resultat1, "https://qualiflps.services-ps.ameli.fr/lps")
                    End If
                    handle_INS_response()
                    ' A failed search (code other than "00") is retried once with the usual name,
                    ' and only when that name is set and differs from the birth name; the retry
                    ' gets a new context, BAM and message ID.
                    If Not ins_assure Is Nothing Then
                    If ins_assure.code <> "00" Then
                        If ServiceCommon.nom_usuel <> "" And ServiceCommon.nom_usuel <> nom_patronymique Then
                            contexteLPS = createCustomContexteLPS()
                            bam = Create_Bam(type_Id_National + id_National, False)
                            bam = customBamINS(bam)
                        beneficiaire = Create_beneficiaireINS(ServiceCommon.nom_usuel)
                        insRequest = New ServiceICIR.rechercherInsAvecCarteVitale(assertions, contexteLPS, createMessageID(), bam, beneficiaire)
                        statut = GetPrivateProfileint("agrement", "injectionINS2", 0, tcecini)
                        If statut = 1 Then
                                Try
                                    Dim resultat2 = clientINS.rechercherInsAvecCarteVitale(insRequest)
                                Catch ex As Exception

                                End Try


                                serializeToFile(Application.StartupPath + "/TLSI/testINS.xml", insRequest, "https://qualiflps.services-ps.ameli.fr/lps")
                            teleservices_librairie.afficherPopUp("Injecter le fichier et appuyer sur ok", popupErreurType.erreur)
                        Else
                                Dim resultat2 As Object = clientINS.rechercherInsAvecCarteVitale(insRequest)
                                serializeToFile(Application.StartupPath + "/TLSI/INSResponse.xml", resultat2, "https://qualiflps.services-ps.ameli.fr/lps")
                                serializeToFile(fic, resultat2, "https://qualiflps.services-ps.ameli.fr/lps")
                        End If
                        handle_INS_response()
                        End If
                        End If
                    End If

                Else
                    'appel DIRECT
                    Dim doInterrogation As Boolean = True
                    Dim myForm As Form_INS = Nothing
                    If Not verificationSeulementSansInterface Then
                        myForm = New Form_INS(insBENEC, "interrogation", Nothing)
                        myForm.ShowDialog()
                        doInterrogation = IIf(myForm.DialogResult = System.Windows.Forms.DialogResult.OK, True, False)
                    End If
                    If doInterrogation Then
                        'on essaye d'abord avec 1 prénom puis tous les prénoms

                        For i = 0 To prenoms.Count
                            ' Each pass builds a new context and BAM so that every request carries
                            ' its own message ID, and the BAM gets an empty coverage as in the
                            ' check.
                            contexteLPS = createCustomContexteLPS()

                            bam = Create_Bam(type_Id_National + id_National, False)
                            bam.COUVERTURE = New Couverture
                            ' Prenom is reset to a one-element array on every pass so that only
                            ' the name tried on this pass is sent.
                            insBENEC.Prenom = {""}
                            If i = prenoms.Count Then
                                insBENEC.Prenom(0) = Join(prenoms, " ")
                            Else
                                insBENEC.Prenom(0) = prenoms(i)
                            End If
                            Dim insRequest = New ServiceICIR.rechercherInsAvecTraitsIdentite(assertions, contexteLPS, createMessageID(), bam, insBENEC)
                            Dim statut As Object = GetPrivateProfileint("agrement", "injectionINS2", 0, tcecini)
                            If statut = 1 Then
                                Try
                                    Dim resultat = clientINS.rechercherInsAvecTraitsIdentite(insRequest)
                                Catch ex As Exception

                                End Try


                                serializeToFile(Application.StartupPath + "/TLSI/testINS.xml", insRequest, "https://qualiflps.services-ps.ameli.fr/lps")
                                teleservices_librairie.afficherPopUp("Injecter le fichier et appuyer sur ok", popupErreurType.erreur)
                            Else

                                Dim resultat1 = clientINS.rechercherInsAvecTraitsIdentite(insRequest)
                                serializeToFile(Application.StartupPath + "/TLSI/INSResponse.xml", resultat1, "https://qualiflps.services-ps.ameli.fr/lps")
                                serializeToFile(fic, resultat1, "https://qualiflps.services-ps.ameli.fr/lps")
                            End If
                            handle_INS_response()
                            ' Stops at the first success; with a single first name it also stops
                            ' after the first pass, skipping the joined pass, which would repeat
                            ' the same name.
                            If ins_assure.code = "00" Or prenoms.Count = 1 Then Exit For

                        Next


                    Else
                        If verificationSeulementSansInterface Then
                            If frmSync IsNot Nothing And callback_valide IsNot Nothing Then
                                Try
                                    frmSync.Invoke(callback_valide)
                                Catch
                                End Try

                            End If
                        Else
                            ' With the interface, Cancel on Form_INS can still validate the
                            ' identity: when INSAutoValid (default 1) is non-zero and a document
                            ' was chosen in Combo_Doc, the status is set to Validee and
                            ' callback_valide runs.
                            Dim setting_valid_auto = GetPrivateProfileint("general", "INSAutoValid", 1, tcecini)
                            If setting_valid_auto <> 0 Then
                                If Not myForm.Combo_Doc.Text = "" Then
                                    If Not teleservices_lib_dmp Is Nothing Then
                                        teleservices_lib_dmp.setStatutIdentite(statutIdentite.Validee, numPatientBase, myForm.Combo_Doc.Text)
                                    End If
                                    If frmSync IsNot Nothing And callback_valide IsNot Nothing Then
                                        Try
                                            frmSync.Invoke(callback_valide)
                                        Catch
                                        End Try

                                    End If
                                End If
                            End If
                        End If
                        Exit Sub
                    End If
                End If

                ' Reached only after a search was made; silent mode hands the result to methode,
                ' otherwise afficheResultINS shows it and calls methode on success.
                If affiche_progress Then bar.Value = 100
                If verificationSeulementSansInterface Then
                    If Not methode Is Nothing Then
                        If frmSync Is Nothing Then
                            methode.Invoke()
                        Else
                            frmSync.Invoke(methode)
                        End If
                    End If
                Else
                    afficheResultINS(methode, Nothing)


                End If
            Catch ex As ServiceModel.FaultException
                Dim code As String = ""
                Dim texteErreur As String = GetMessageFault(ex, code)
                chaine_droits = Date.Now.ToLongDateString + ": message id = " + contexteLPS.Id + ": cps = " + id_National + ": lpsInst = " + contexteLPS.LPS.Instance + " : erreur = " + texteErreur + "PRATICIEN:" + id_National + ";" + vbNewLine
                My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", chaine_droits, True)
                gereErreur(texteErreur)

                If directCall Then
                    Dim utf8enc As New Text.UTF8Encoding(True)
                    FileOpen(98, Application.StartupPath + "\TLSI\INSResponse.xml", OpenMode.Output)
                    PrintLine(98, "<?xml version=""1.0"" encoding=""ISO8859-1"" ?>")
                    PrintLine(98, "<errors>")
                    'dire que le service idir retourne un code special quand revovation droits
                    PrintLine(98, "     <error>")
                    PrintLine(98, "         <code>" + code + "</code>")
                    PrintLine(98, "         <message>" + texteErreur + "</message>")
                    PrintLine(98, "     </error>")
                    PrintLine(98, "</errors>")
                    FileClose(98)
                Else
                End If
                Exit Sub

            End Try

        Catch ex As ServiceModel.CommunicationObjectAbortedException

        Catch ex As ServiceModel.CommunicationException

            ' Same connection test as in verifierINS: a failed 500 ms ping or a ping exception
            ' replaces the message.
            Dim texteErreur = ex.Message
            Dim ping = New System.Net.NetworkInformation.Ping
            Try
                Dim reply = ping.Send("google.fr", 500)
                If reply.Status <> System.Net.NetworkInformation.IPStatus.Success Then
                    texteErreur = "Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
                End If
            Catch ex1 As Exception
                texteErreur = "Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
            End Try
            Dim message2 = Date.Now.ToLongDateString + ": cps = " + id_National + " : erreur = " + texteErreur + "PRATICIEN:" + id_National + ";" + vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", message2, True)
            If directCall Then
                Dim utf8enc As New Text.UTF8Encoding(True)
                FileOpen(98, Application.StartupPath + "\TLSI\INSResponse.xml", OpenMode.Output)
                PrintLine(98, "<?xml version=""1.0"" encoding=""ISO8859-1"" ?>")
                PrintLine(98, "<errors>")
                'dire que le service idir retourne un code special quand revovation droits
                PrintLine(98, "     <error>")
                PrintLine(98, "         <code></code>")
                PrintLine(98, "         <message>" + texteErreur + "</message>")
                PrintLine(98, "     </error>")
                PrintLine(98, "</errors>")
                FileClose(98)
            Else
            End If
            gereErreur(texteErreur)
        Catch ex As Threading.ThreadAbortException
            ' Unlike in verifierINS, a line break comes before "PRATICIEN:", so this log entry
            ' takes two lines.
            Dim message = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;Thread Aborted" + vbNewLine + "PRATICIEN:" + id_National + ";" + vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", message, True)

            gereErreur()
        Catch ex As TLSi_AssertionLibrary.AssertionException
            Dim message = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;" + ex.Message + "PRATICIEN:" + id_National + ";" + vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", message, True)

            gereErreur(ex.ToString)
        Catch ex As Exception

            Dim message = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") + ";REQUETE;ERR;" + ex.Message + "PRATICIEN:" + id_National + ";" + vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", message, True)
            gereErreur(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Shows the outcome held in ins_assure. On "00" the ResultINS dialog opens, methode runs after
    ''' it closes and the bar is reset. On "98" the user is asked to reinsert the CPS. Any other
    ''' code shows the service text and may downgrade the stored status.
    ''' </summary>
    Private Sub afficheResultINS(Optional methode As BasicCallbackMethode = Nothing, Optional bar As ProgressBar = Nothing)
        If ins_assure.code = "00" Then
            Dim result_ins As New ResultINS(ins_assure)
            result_ins.ShowDialog()
            If Not methode Is Nothing Then
                If ins_assure.code = "00" Then
                    If frmSync Is Nothing Then
                        methode.Invoke()
                    Else
                        frmSync.Invoke(methode)
                    End If
                End If
            End If
            If Not bar Is Nothing Then bar.Value = 0
        ElseIf ins_assure.code = "98" Then
            teleservices_librairie.afficherPopUp("CPS Absente veuillez la réintroduire (code: " + ins_assure.code + ")", popupErreurType.erreur)
        Else
            teleservices_librairie.afficherPopUp(ins_assure.libelle + " (code: " + ins_assure.code + ")", popupErreurType.erreur)
            If Not teleservices_lib_dmp Is Nothing Then
                ' A stored status of RecupereeNonVerifiee falls back to the status of history
                ' entry 1 when there is more than one entry, or to Douteuse; either way
                ' insBENEC.NomNaissance is passed with it.
                If teleservices_lib_dmp.getStatutIdentite(numPatientBase).Item1 = statutIdentite.RecupereeNonVerifiee Then
                    Dim ins_assure_old = teleservices_lib_dmp.getInfosINSPatient(numPatientBase)
                    If ins_assure_old.ins_histo.Count > 1 Then
                        teleservices_lib_dmp.setStatutIdentite(ins_assure_old.ins_histo.Item(1).statut, numPatientBase, insBENEC.NomNaissance)
                    Else
                        teleservices_lib_dmp.setStatutIdentite(statutIdentite.Douteuse, numPatientBase, insBENEC.NomNaissance)
                    End If
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Shows the service text and code in a popup for every outcome, "00" included, and runs
    ''' methode only when the code is not "00".
    ''' </summary>
    Private Sub afficheResultINS_verif(Optional methode As BasicCallbackMethode = Nothing, Optional bar As ProgressBar = Nothing)


        teleservices_librairie.afficherPopUp(ins_assure.libelle + " (code: " + ins_assure.code + ")", popupErreurType.erreur)
        If Not methode Is Nothing Then
            If Not ins_assure.code = "00" Then
                If frmSync Is Nothing Then
                    methode.Invoke()
                Else
                    frmSync.Invoke(methode)
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Parses a search answer into a new ins_assure and records the result for numPatientBase. With
    ''' no path, or an empty one (a String equal to Nothing), the default INSResponse.xml is read. A
    ''' missing RESULTAT element makes the loop below throw, which the callers turn into a log
    ''' entry, gereErreur or a popup.
    ''' </summary>
    Public Sub handle_INS_response(Optional path_reponse As String = Nothing)
        Dim doc As New XmlDocument
        If Not path_reponse = Nothing Then
            doc.Load(path_reponse)
        Else
            doc.Load(My.Application.Info.DirectoryPath + "\TLSI\INSResponse.xml")
        End If
        Dim liste_cr = doc.DocumentElement.GetElementsByTagName("RESULTAT")
        Dim resultat = liste_cr.Item(0)

        ins_assure = New INDIVIDU_INS
        ins_assure.ins_histo = New List(Of INS)
        ' Entry 0 of ins_histo is always the active INS, created empty before parsing so it exists
        ' even when the answer has no INSACTIF; each INSHISTO element is appended after it.
        ins_assure.ins_histo.Add(New INS)
        ' The NIR recorded is the beneficiary's when one is known, otherwise the insured person's,
        ' each followed by its key.
        If NIR_Beneficiaire.Length > 0 Then
            ins_assure.NirIndividu = NIR_Beneficiaire + cle_NIR_Beneficiaire
        Else
            ins_assure.NirIndividu = NIR_Assure + cle_NIR_Assure
        End If
        ' Only INDIVIDU (active INS, history and identity traits) and CR (code and text) are read.
        ' LocalName ignores namespace prefixes, and under Option Compare Text these name tests
        ' ignore case.
        For Each sousres As Xml.XmlNode In resultat.ChildNodes
            If sousres.LocalName = "INDIVIDU" Then
                For Each sousres1 As Xml.XmlNode In sousres.ChildNodes
                    Select Case sousres1.LocalName.ToUpper
                        Case "INSACTIF"
                            For Each sousres2 As Xml.XmlNode In sousres1.ChildNodes
                                Select Case sousres2.LocalName.ToUpper
                                    Case "IDINDIVIDU"
                                        For Each sousres3 As Xml.XmlNode In sousres2.ChildNodes
                                            Select Case sousres3.LocalName.ToUpper
                                                Case "NUMIDENTIFIANT"
                                                    ins_assure.ins_histo.Item(0).num_identifiant = sousres3.InnerText
                                                Case "CLE"
                                                    ins_assure.ins_histo.Item(0).cle = sousres3.InnerText
                                            End Select
                                        Next
                                    Case "OID"
                                        ins_assure.ins_histo.Item(0).OID = sousres2.InnerText
                                End Select
                            Next

                        Case "INSHISTO"
                            Dim ins_suivant As New INS
                            For Each sousres2 As Xml.XmlNode In sousres1.ChildNodes
                                Select Case sousres2.LocalName.ToUpper
                                    Case "IDINDIVIDU"
                                        For Each sousres3 As Xml.XmlNode In sousres2.ChildNodes
                                            Select Case sousres3.LocalName.ToUpper
                                                Case "NUMIDENTIFIANT"
                                                    ins_suivant.num_identifiant = sousres3.InnerText
                                                Case "CLE"
                                                    ins_suivant.cle = sousres3.InnerText
                                            End Select
                                        Next
                                    Case "OID"
                                        ins_suivant.OID = sousres2.InnerText
                                End Select
                            Next
                            ins_assure.ins_histo.Add(ins_suivant)
                        Case "TIQ"
                            For Each sousres2 As Xml.XmlNode In sousres1.ChildNodes
                                Select Case sousres2.LocalName.ToUpper
                                    Case "NOMNAISSANCE"
                                        ins_assure.nom_naissance = sousres2.InnerText
                                    Case "PRENOM"
                                        ins_assure.prenom = sousres2.InnerText
                                    Case "LISTEPRENOM"
                                        ins_assure.prenoms = sousres2.InnerText
                                    Case "SEXE"
                                        ins_assure.sexe = sousres2.InnerText
                                    Case "DATENAISSANCE"
                                        ins_assure.DateNaissance = sousres2.InnerText
                                    Case "LIEUNAISSANCE"
                                        ins_assure.LieuNaissance = sousres2.InnerText
                                    Case Else

                                End Select
                            Next

                    End Select
                Next
            ElseIf sousres.LocalName = "CR" Then
                For Each sousres1 As Xml.XmlNode In sousres.ChildNodes
                    Select Case sousres1.LocalName.ToUpper
                        Case "CODECR"
                            ins_assure.code = sousres1.InnerText
                        Case "LIBELLECR"
                            ins_assure.libelle = sousres1.InnerText

                    End Select
                Next
            End If
        Next
        ' When only the list of first names was returned, the first word of the list becomes the
        ' first name: "JEAN PAUL" gives "JEAN".
        If String.IsNullOrEmpty(ins_assure.prenom) And Not String.IsNullOrEmpty(ins_assure.prenoms) Then
            ins_assure.prenom = ins_assure.prenoms.Split(" ")(0)
        End If
        ' The log block is written before the checks below, so an incomplete answer is still
        ' logged.
        logResult(ins_assure, numPatientBase)
        ins_assure.TypeValidation = typeDocumentIdentite
        ' On success the birth date must parse and birth name, first name and sex must be present,
        ' or an exception stops the recording. Any other code sets the status to Provisoire and
        ' stores an error text for the patient.
        If ins_assure.code = "00" Then
            Dim DateValiderINS As Date
            If Date.TryParse(ins_assure.DateNaissance, DateValiderINS) Then
            Else
                Throw New Exception("Identité trouvée mais date de naissance invalide")
            End If
            If String.IsNullOrEmpty(ins_assure.nom_naissance) Or String.IsNullOrEmpty(ins_assure.prenom) Or String.IsNullOrEmpty(ins_assure.sexe) Then
                Throw New Exception("Identité trouvée mais incomplète")
            End If
            teleservices_lib_dmp.enregistrePatientINS(numPatientBase)
        Else
            teleservices_lib_dmp.setStatutIdentite(statutIdentite.Provisoire, numPatientBase, ins_assure.prenom)
            teleservices_lib_dmp.setErreurIdentitePatient(numPatientBase, "Verification Invalide, Verifier documents d'identité")
        End If
    End Sub
    ''' <summary>
    ''' Completes a birth date given as "aaaa-mm-jj" where zeros mean unknown; the text must hold at
    ''' least three parts split on "-". An unknown month and day give "-12-31", an unknown month
    ''' alone gives "-01-" with the day kept, and an unknown day alone gives "-01" with the month
    ''' kept: "YYYY-00-15" becomes "YYYY-01-15".
    ''' </summary>
    Public Function checkDate(ByVal dateNaiss As String) As String
        Dim dateSplited = dateNaiss.Split("-")
        Dim anneeN = ""
        Dim moisN = ""
        Dim jourN = ""
        If dateSplited(0) = "0000" Then
            'annee non renseignée
            Do While anneeN = ""
                ' InputBox returns an empty string on Cancel, so the prompt repeats until a
                ' numeric year is typed.
                anneeN = InputBox("Année de naissance du patient estimée", "Année non rensignée")
                If anneeN = "" Or IsNumeric(anneeN) = False Then
                    teleservices_librairie.afficherPopUp("Annee de naissance obligatoire ou incorrect ", popupErreurType.erreur)
                    anneeN = ""
                End If
            Loop
        Else
            anneeN = dateSplited(0)
        End If
        If dateSplited(1) = "00" And dateSplited(2) = "00" Then
            moisN = "12"
            jourN = "31"
        Else
            If dateSplited(1) = "00" Then
                moisN = "01"
                jourN = dateSplited(2)
            Else
                If dateSplited(2) = "00" Then
                    moisN = dateSplited(1)
                    jourN = "01"
                Else
                    moisN = dateSplited(1)
                    jourN = dateSplited(2)
                End If
            End If
        End If

        Return anneeN + "-" + moisN + "-" + jourN

    End Function
    ''' <summary>
    ''' Parses a check answer, taking CODE and LIBELLE from the first child of the first CrUnitaire
    ''' element into a new ins_assure. A "00" code marks the stored INS as checked; any other code
    ''' sets it to Provisoire and stores an error text.
    ''' </summary>
    Public Sub handle_INS_response_verif(Optional path_reponse As String = Nothing)
        Dim doc As New XmlDocument
        If Not path_reponse = Nothing Then
            doc.Load(path_reponse)

        Else
            doc.Load(My.Application.Info.DirectoryPath + "\TLSI\INSResponse.xml")
        End If
        Dim liste_cr = doc.DocumentElement.GetElementsByTagName("CrUnitaire")
        Dim resultat = liste_cr.Item(0)

        ins_assure = New INDIVIDU_INS
        ins_assure.ins_histo = New List(Of INS)
        ins_assure.ins_histo.Add(New INS)
        Dim CrUnitaire = resultat.ChildNodes(0)
        For Each sousres1 As Xml.XmlNode In CrUnitaire.ChildNodes
            Select Case sousres1.LocalName.ToUpper
                Case "CODE"
                    ins_assure.code = sousres1.InnerText
                Case "LIBELLE"
                    ins_assure.libelle = sousres1.InnerText

            End Select
        Next
        If ins_assure.code = "00" Then
            teleservices_lib_dmp.verifINS(numPatientBase)
        Else
            teleservices_lib_dmp.setStatutIdentite(statutIdentite.Provisoire, numPatientBase, ins_assure.prenom)
            teleservices_lib_dmp.setErreurIdentitePatient(numPatientBase, "Verification Invalide, Verifier documents d'identité")
        End If
    End Sub
    ''' <summary>
    ''' Appends one line to TLSI/FisiINS_HISTO.log, in the ';' fields frmTracesINS reads: date,
    ''' practitioner, birth name, first name, INS number, patient, message and an optional value.
    ''' </summary>
    Public Sub logMessageSimpleFISI_INS_HISTO(ByVal pat As structures_publiques_cartevitale.donnpatass, ByVal message As String, ByVal valeur As String)
        Dim ligne As String = Date.Now.ToString("dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & ";PRATICIEN : " & id_National & ";NOM : " & pat.nomNaissance &
            ";PRENOM : " & pat.prenom & ";MATRICULE : " & pat.numeroimm & ";ID : " & pat.identPatient & ";" & message & If(valeur Is Nothing, "", ";" & valeur)
        ' CreateDirectory does nothing when the folder already exists, so the append never fails
        ' for a missing folder.
        IO.Directory.CreateDirectory(Application.StartupPath & "/TLSI/")
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiINS_HISTO.log", ligne & vbNewLine, True)
    End Sub
    ''' <summary>
    ''' Appends a multi-line block to FisiINS.log; ins_histo(0) can be read safely because both
    ''' parsers create that entry first. Every history number is followed by " -- ", so two entries
    ''' give "N1 -- N2 -- ".
    ''' </summary>
    Private Sub logResult(ByVal assure_ins As INDIVIDU_INS, ByVal idPatient As String)
        Dim stringIns = ""
        For Each locins In assure_ins.ins_histo
            stringIns += locins.num_identifiant + " -- "
        Next
        Dim message As String
        message = "  -->Code: " + assure_ins.code + "  Message: " + assure_ins.libelle + " Patient: " + idPatient + vbNewLine + _
            "    INS_ACTIF: " + assure_ins.ins_histo.Item(0).num_identifiant + vbNewLine +
            "    O.I.D ACTIF: " + assure_ins.ins_histo.Item(0).OID + vbNewLine +
            "    INS_HISTO: " + stringIns + vbNewLine +
            "    NOM    : " + assure_ins.nom_naissance + vbNewLine +
            "    PRENOMS: " + assure_ins.prenoms + vbNewLine +
            "    SEXE   : " + assure_ins.sexe + vbNewLine +
            "    LIEU NAISSANCE: " + assure_ins.LieuNaissance + vbNewLine
        If useVitale Then
            message += "    TYPE D'ACCES : VIA CARTE VITALE" + vbNewLine
        Else
            message += "    TYPE D'ACCES : VIA BASE PATIENTS SANS CARTE VITALE" + vbNewLine
        End If
        message += "    PRATICIEN : " + id_National + vbNewLine

        My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/TLSI/FisiINS.log", message, True)

    End Sub
    ''' <summary>
    ''' Turns a failure into a displayed result: the code is 99 unless a fault code is given, and
    ''' the text has a default. In silent mode it returns at once, leaving ins_assure as the last
    ''' answer.
    ''' </summary>
    Private Sub gereErreur(Optional erreur As String = Nothing, Optional code As String = Nothing, Optional bar As ProgressBar = Nothing)
        If verificationSeulementSansInterface Then Exit Sub
        ins_assure = New INDIVIDU_INS
        If code Is Nothing Then
            ins_assure.code = "99"
        Else
            ins_assure.code = code
        End If
        If erreur Is Nothing Then erreur = "Une erreur est survenue lors de l'appel du service"
        ins_assure.libelle = erreur
        ' afficheResultINS is called without methode, so no callback runs; a "98" code shows the
        ' CPS popup, and other codes may downgrade the stored status.
        afficheResultINS()
    End Sub

    ''' <summary>
    ''' Clears the insured and beneficiary keys and the regime, organisme and centre fields. Any
    ''' exception, such as a missing COUVERTURE, is swallowed, and the BAM is returned as far as it
    ''' was changed.
    ''' </summary>
    Private Function customBamINS(ByVal bam As ContexteBAM) As ContexteBAM
        Try
            If bam.COUVERTURE.ASSURE IsNot Nothing Then
                bam.COUVERTURE.ASSURE.Id.Cle = Nothing
            End If
            If bam.COUVERTURE.BENEFICIAIRE IsNot Nothing AndAlso bam.COUVERTURE.BENEFICIAIRE.Nir IsNot Nothing Then
                bam.COUVERTURE.BENEFICIAIRE.Nir.Cle = Nothing
            End If
            bam.COUVERTURE.GrandRegime = Nothing
            bam.COUVERTURE.Organisme = Nothing
            bam.COUVERTURE.CodeCentre = Nothing
        Catch ex As Exception
        End Try
        Return bam
    End Function
    ''' <summary>
    ''' Builds the LPS context for the two application names handled here, using the test instance
    ''' when encoursagrement is 1 or a test card is in use and the production instance otherwise.
    ''' Any other application name gives Nothing.
    ''' </summary>
    Private Function createCustomContexteLPS() As ContexteLPS

        If nomApplication = "IXRANIX" Then
            ' Minor is padded to two digits: version 3.5.12 becomes "3.05.12" here, and "3.05" for
            ' TELTAREX.
            Dim version = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00") & "." & My.Application.Info.Version.Build
            If encoursagrement = 1 Or carte_de_test Then
                Return createContexteLPS(type_Id_National + id_National, "IXRANIX", "LPS_ID_TEST_1", "9.04", version)
            Else
                Return createContexteLPS(type_Id_National + id_National, "IXRANIX", "LPS_ID_PROD_1", "9.04", version)
            End If
        ElseIf nomApplication = "TELTAREX" Then
            Dim version = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00")
            If encoursagrement = 1 Or carte_de_test Then
                Return createContexteLPS(type_Id_National + id_National, "TELTAREX", "LPS_ID_TEST_2", "9.02", version)
            Else
                Return createContexteLPS(type_Id_National + id_National, "TELTAREX", "LPS_ID_PROD_2", "9.02", version)
            End If

        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds the INS 2D code text: a header, then tagged fields S1 to S7 encoded by encodeC40.
    ''' Chr(29), the ASCII group separator, closes the variable-length S2, S3 and S4 fields. An
    ''' identity with no INS entry gives an empty string.
    ''' </summary>
    Function creerQrCodeINS(ByRef infIns As INDIVIDU_INS, ByVal dateNaissancePatient As Date) As String

        '""                '->version qrcode info INS   01  
        '"0000000000000000000000" '->CPS
        '"S1"                    '->champ1 NIR+cle Patient
        '"S2"                    '->Champ2 OID issue
        '"S3"                    '->Champ3  prénom(s)
        '"S4"                    '->Champ4 nom de naissance
        '"S5"                    '->Champ5 sexe
        '"S6"                    '->Champ6 date de naissance
        '"S7"                    '->champ7  lieu de naissance

        If infIns.ins_histo.Count = 0 Then Return ""
        Dim qrCodeChaine As String = ""

        qrCodeChaine = "IS"
        qrCodeChaine += "01"
        qrCodeChaine += "0000000000000000000000"
        ' S1 joins the active INS number and its key with no separator; S6 takes the birth date
        ' from the argument, written as jj-mm-aaaa, not from infIns.
        qrCodeChaine += "S1" + encodeC40(infIns.ins_histo(0).num_identifiant + infIns.ins_histo(0).cle)
        qrCodeChaine += "S2" + encodeC40(infIns.ins_histo(0).OID) + Chr(29)
        qrCodeChaine += "S3" + encodeC40(infIns.prenoms) + Chr(29)
        qrCodeChaine += "S4" + encodeC40(infIns.nom_naissance) + Chr(29)
        qrCodeChaine += "S5" + encodeC40(infIns.sexe)
        qrCodeChaine += "S6" + encodeC40(dateNaissancePatient.ToString("dd-MM-yyyy")) 'format jj-mm-aaaa
        qrCodeChaine += "S7" + encodeC40(infIns.LieuNaissance)

        Return qrCodeChaine
    End Function
    ''' <summary>
    ''' Records the NIR received from an issuer as the patient's INS in the StatutINS table, as
    ''' Validee when the issuer is in the emetteursDeConfiance list and as RecupereeNonVerifiee
    ''' otherwise.
    ''' </summary>
    Public Sub verifierNirINSRecu(ByRef base_dmp As DAO.Database, num_patient As Integer, patient As CDAReader.clUnePersonne, emetteur As String)

        Dim NIR = zerosivide(patient.id)
        ' The sex follows the first NIR digit: "1" gives M and any other digit, including for an
        ' empty NIR, gives F.
        Dim sexe = IIf(Microsoft.VisualBasic.Left(NIR, 1) = 1, "M", "F")

        'verifier si l'emetteur est fiable
        Dim configIniMSSante = accesMSSante.getConfigIniMsSante()
        Dim emetteursDeConfianceStr As String = Space(255)
        ' The setting is read into a 255-character buffer and cut to the returned length. Issuers
        ' are compared as whole entries split on ",", so a space after a comma makes an entry fail
        ' to match.
        Dim RC As Integer = GetPrivateProfileString("general", "emetteursDeConfiance", "", emetteursDeConfianceStr, 255, configIniMSSante)
        emetteursDeConfianceStr = Left(emetteursDeConfianceStr, RC)
        Dim emetteursDeConfiance = emetteursDeConfianceStr.Split(",")
        Dim emetteurFiable As Boolean = False
        For i = 0 To emetteursDeConfiance.Length - 1
            If emetteursDeConfiance(i) = emetteur Then
                emetteurFiable = True
                Exit For
            End If
        Next
        ' Records are sorted by DateVerif descending, so the record edited is the latest one.
        Dim recSet As DAO.Recordset = base_dmp.OpenRecordset("Select * FROM StatutINS WHERE idPatient = " + num_patient.ToString + " ORDER BY DateVerif DESC")
        ' With no record yet, a full row is inserted with the production NIR OID and an empty
        ' birthplace.
        If recSet.EOF Then
            recSet.AddNew()
            recSet.Fields("idPatient").Value = num_patient
            recSet.Fields("InsC").Value = NIR
            If emetteurFiable Then
                recSet.Fields("StatutIns").Value = statutIdentite.Validee
            Else
                recSet.Fields("StatutIns").Value = statutIdentite.RecupereeNonVerifiee
            End If
            recSet.Fields("NirIndividu").Value = NIR
            recSet.Fields("Nom").Value = patient.nom
            recSet.Fields("Prenoms").Value = patient.prenom
            recSet.Fields("LieuNaissance").Value = ""
            recSet.Fields("Sexe").Value = sexe
            recSet.Fields("DateVerif").Value = Date.Now
            recSet.Fields("OID").Value = DMPLibrary.ServicesDMP.BaseService.oidNIR_Prod
            recSet.Update(1)
        Else

            Dim nirCourante = videsinull(recSet.Fields("NirIndividu"))
            ' An existing record is updated only when its status is Provisoire, or when the issuer
            ' is listed and the received NIR equals the stored one and is not zero; in every other
            ' case it stays untouched.
            If recSet.Fields("StatutIns").Value = statutIdentite.Provisoire Or recSet.Fields("StatutIns").Value = statutIdentite.Provisoire Or (emetteurFiable And nirCourante = NIR And NIR <> 0) Then
                recSet.Edit()
                If emetteurFiable Then
                    recSet.Fields("StatutIns").Value = statutIdentite.Validee
                Else
                    recSet.Fields("StatutIns").Value = statutIdentite.RecupereeNonVerifiee
                End If
                recSet.Fields("NirIndividu").Value = NIR
                recSet.Fields("InsC").Value = NIR
                recSet.Update(1)
                End If
        End If
        recSet.Close()

    End Sub

    ''' <summary>
    ''' Text in the character set of the 2D-DOC codes (C40): upper case, accents taken off, any
    ''' other character than A-Z, 0-9, space and the punctuation of that set becoming a space.
    ''' "Hélène-Marie" gives "HELENE-MARIE".
    ''' </summary>
    Function encodeC40(ByVal texte As String) As String
        Const jeu As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789 !""#$%&'()*+,-./:;<=>?@[\]^_"
        Dim sb As New System.Text.StringBuilder
        ' Each character is kept only if it is in the set above, so letters that ucasejc leaves in
        ' lower case would also become spaces.
        For Each c As Char In StringUtil.ucasejc(texte)
            sb.Append(If(jeu.IndexOf(c) >= 0, c, " "c))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Takes an INSi answer kept in a file (an identity flow received otherwise than by a call)
    ''' and shows the identity it gives as after a search.
    ''' </summary>
    Public Sub integrerFluxIdentite()
        Using choix As New OpenFileDialog With {.Title = "Flux d'identité INSi", .Filter = "Flux INSi (*.xml)|*.xml"}
            ' Closing the dialog without OK changes nothing.
            If choix.ShowDialog() <> DialogResult.OK Then Exit Sub
            Try
                ' Parsing records the identity status before it is shown. Any parse or validation
                ' exception is reported in a popup and leaves the status unchanged when it occurs
                ' before recording.
                handle_INS_response(choix.FileName)
                afficheResultINS()
            Catch ex As Exception
                teleservices_librairie.afficherPopUp("Flux d'identité illisible : " & ex.Message, popupErreurType.erreur)
            End Try
        End Using
    End Sub

End Module
