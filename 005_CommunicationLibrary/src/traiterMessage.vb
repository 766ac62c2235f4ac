' Fetches MSSanté mail and turns each message into patient documents. ReceptionMSSante reads each
' enabled mailbox over IMAP. RangerMessageMSSante writes each message to a timestamp-named folder
' holding entete.txt and the attachments, adds a history row and calls
' interpreteMessageDossierLoc, which checks the folder and runs traiteMessage. traiteMessage reads
' the header lines, loads CDA documents from an XDM archive through chargerFichierCDALoc, shows
' urgent alerts, then attaches files to the patient named in the header. CDAEnCours carries the
' loaded CDA between those last two.
Imports Teleservices
Imports System.IO
Imports System.IO.Compression

Public Module traiterMessage
    ''' <summary>
    ''' Cleared at the start of each traiteMessage call and set by chargerFichierCDALoc; the attach
    ''' pass reads it.
    ''' </summary>
    Public CDAEnCours As CDAReader.CDAFile
    Public forcerIdentPatientCDA As Integer = -1

    ''' <summary>
    ''' Réception MSSanté, quand Kermyse.ini l'active ([MsSante] active) : chaque boîte cochée
    ''' ([MsSante] emails) est relevée par IMAP sur le serveur que donne l'autoconfiguration de son
    ''' adresse, avec le certificat de la structure ([MsSante] certificat) et le mot de passe
    ''' [MsSante] motdepasse ; chaque message est rangé (RangerMessageMSSante) puis retiré de la boîte.
    ''' </summary>
    Public Sub ReceptionMSSante()
        Dim ini As String = accesMSSante.getConfigIniMsSante()
        ' The default 0 means a missing key leaves reception off; only exactly 1 enables it.
        If declare32.GetPrivateProfileint("MsSante", "active", 0, ini) <> 1 Then Exit Sub
        accesMSSante.initialiserService(ini, Nothing, Nothing, Nothing)
        For Each boite As String In (GetIni("MsSante", "emails", ini) & "").Split(","c)
            Dim parties() As String = Trim(boite).Split(":"c)
            ' Items are name[:flag]. For "boxA:1,boxB:0,boxC", boxes A and C are read and B is
            ' skipped; an empty item from a missing key is skipped too.
            If parties(0).Length = 0 OrElse (parties.Length > 1 AndAlso parties(1) <> "1") Then Continue For
            Log("Réception MSSanté de la boîte " & parties(0))
            Dim client As New PopUtil
            Try
                Dim serveur As PopUtil.autoConfigInfos = PopUtil.getAutoconfigInfosFromMail(parties(0), False)
                client.initialiserClientIMAP(serveur.in_hostname, serveur.in_port, True, parties(0), GetIni("MsSante", "motdepasse", ini) & "", OpenPop.Pop3.AuthenticationMethod.Auto)
                ' Any exception jumps to the Catch, so the remaining messages of that box are
                ' neither stored nor deleted in this run.
                For numero As Integer = 1 To client.imap_recevoir()
                    RangerMessageMSSante(parties(0), client.popClient, numero)
                    ' Deleting only after storing means a message whose storage throws stays in
                    ' the box.
                    client.popClient.DeleteMessage(numero)
                Next
            Catch ex As Exception
                Log("     ERREUR : " & ex.Message)
            End Try
            ' Runs for every box, including when the server lookup or login threw.
            client.disposeClient()
        Next
    End Sub

    ''' <summary>
    ''' Le message devient un dossier du dossier temporaire, nommé comme interpreteMessageDossierLoc
    ''' l'attend : entete.txt (boîte, expéditeur, sujet, date, texte) et ses pièces jointes. Il est
    ''' inscrit dans l'historique (fichier : le dossier, patient non spécifié) puis traité.
    ''' </summary>
    Private Sub RangerMessageMSSante(ByVal boite As String, ByVal client As OpenPop.Pop3.Pop3Client, ByVal numero As Integer)
        Dim lEntete As OpenPop.Mime.Header.MessageHeader = client.GetMessageHeaders(numero)
        Dim message As OpenPop.Mime.Message = client.GetMessage(numero)
        Dim dossier As String
        Do
            ' Uses the 18-digit pattern that interpreteMessageDossierLoc parses back, retrying
            ' until the name is not already taken.
            dossier = Path.Combine(repertoiretemp, Now.ToString("yyyyMMddmmssffffff", Globalization.CultureInfo.InvariantCulture))
        Loop While Directory.Exists(dossier)
        Directory.CreateDirectory(dossier)
        ' A message with no top-level body gives empty text; a body is always decoded as UTF-8.
        Dim texte As String = If(message.MessagePart.Body Is Nothing, "", Text.Encoding.UTF8.GetString(message.MessagePart.Body))
        File.WriteAllText(dossier & "/entete.txt", String.Join(vbCrLf, {boite, lEntete.From.Address, lEntete.Subject, lEntete.Date, texte}))
        For Each pj As OpenPop.Mime.MessagePart In message.FindAllAttachments()
            ' Only the last path segment is kept, and same-named attachments overwrite each other.
            File.WriteAllBytes(Path.Combine(dossier, Path.GetFileName(pj.FileName)), pj.Body)
        Next
        Dim rs As DAO.Recordset = JalnozoDb.OpenRecordset("select * from historique", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        rs.Fields("Date").Value = Today
        rs.Fields("heure").Value = TimeOfDay
        rs.Fields("emetteur").Value = Left(lEntete.From.Address, 100)
        rs.Fields("ldest").Value = Left(boite, 100)
        rs.Fields("statut").Value = LIB_PATIENT_NON_SPECIFIE
        rs.Fields("sujetmessage").Value = Left(lEntete.Subject & "", 100)
        rs.Fields("etat").Value = 2
        rs.Fields("DansFM").Value = False
        rs.Fields("patient").Value = 0
        rs.Fields("Type").Value = "Message MSSanté"
        rs.Fields("fichier").Value = dossier
        ' Read from the pending row before Update.
        aj_numero_historique = rs.Fields("numero").Value
        rs.Update()
        rs.Close()
        Log("     Message de " & lEntete.From.Address & " : " & lEntete.Subject)
        ' False because the history row was just written above.
        interpreteMessageDossierLoc(dossier, False)
    End Sub

    Sub interpreteMessageDossierLoc(fol As String, Optional ajoutHistorique As Boolean = True)
        Dim dateDossier As Date
        ' Folders whose name does not parse with that pattern are ignored silently.
        If Date.TryParseExact(Path.GetFileName(fol), "yyyyMMddmmssffffff", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dateDossier) Then
            If File.Exists(fol & "/entete.txt") Then
                Dim isIxranix As Boolean = False
                ' Urgent DGS alerts are shown only when the host is IXRANIX.
                If nomApplication = "IXRANIX" Then isIxranix = True Else isIxranix = False
                traiteMessage(fol, isIxranix, ajoutHistorique)
            End If

        End If

    End Sub
    Function chargerFichierCDALoc(ByVal memPJ As MemoryStream, ByVal folderPath As String, ByVal emetteur As String, ByRef annule As Boolean) As String
        ' Stored in the module field first, so traiteMessage can read codeTypeCDA after this
        ' returns.
        CDAEnCours = CDAReader.getBinaryFileFromCDA(memPJ)
        ' Without an embedded file the library is not called: annule is set and an empty name is
        ' returned.
        If CDAEnCours.contenuFichier Is Nothing Then
            annule = True
            Return ""
        End If
        Return Communication_librairie.chargerFichierCDA(memPJ, folderPath, emetteur, annule)
    End Function

    Function traiteMessage(folderPath As String, Optional afficheDGSUrgent As Boolean = False, Optional ajoutHistorique As Boolean = True) As Boolean

        Dim stream As New FileStream(folderPath & "/entete.txt", FileMode.Open)
        Dim referenceMessage As String = StreamUtil.getStandardStringFromStream(stream)
        stream.Close()
        Dim namespaceFirstLine As Boolean = False
        Dim strToSearchNW As String = "XDM/1.0/DDM"
        If referenceMessage.Contains(strToSearchNW) Then namespaceFirstLine = True

        Dim HNETHNETMessage As Boolean = False
        Dim strToSearchNW2 As String = "HNET.1/MSG"
        If referenceMessage.Contains(strToSearchNW2) Then HNETHNETMessage = True

        Log("Traitement du message " & folderPath)

        ' Falls back to entete when the header has fewer than three lines.
        Dim ligneSujet As String = entete
        ' Splitting on CR leaves each later item starting with LF. "box\r\nfrom\r\nsubj" gives
        ' "box", "\nfrom" and "\nsubj"; only item 2 is cleaned, so item 1 keeps its LF.
        Dim splEntete() As String = referenceMessage.Split(vbCr)
        Communication_librairie.setMedecin(splEntete(0))

        If splEntete.Length > 2 Then
            splEntete(2) = splEntete(2).Replace(vbLf, "")
            ligneSujet = splEntete(2)
        End If

        ' Cleared so a CDA from the previous message cannot steer this message's attach pass.
        CDAEnCours = Nothing
        Dim flagOK As Boolean = True
        Dim contientPDF As Boolean = False

        'Ajout des PJ zip
        For Each fichier As String In Directory.EnumerateFiles(folderPath)

            If Path.GetFileName(fichier) = "entete.txt" Then Continue For

            If path.getextension(fichier).ToUpper = ".ZIP" Then
                stream = New FileStream(fichier, FileMode.Open)

                Dim zpFile As ZipArchive = Nothing
                Try
                zpFile = New ZipArchive(stream, ZipArchiveMode.Read)
                Dim memPJ As IO.MemoryStream
                Dim memPJStream As Stream

                For Each ze As ZipArchiveEntry In zpFile.Entries
                    ' Directory entries have an empty Name.
                    If ze.Name.Length > 0 Then

                        Dim zipEntryStream As IO.Stream = ze.Open

                        memPJ = New MemoryStream()

                        memPJStream = memPJ
                        StreamUtil.CopyTo(zipEntryStream, memPJStream)
                        memPJ = memPJStream
                        memPJ.Position = 0


                        memPJ.Position = 0

                        Try
                            'traitement fichier selon l'extension
                            If Right(ze.Name, 3).ToUpper = "XML" Then
                                ' A CDA is loaded only when the header has the XDM marker, the
                                ' archive is named IHE_XDM.ZIP and the entry is not METADATA.XML.
                                If namespaceFirstLine And path.getfilename(fichier).toupper = "IHE_XDM.ZIP" And ze.Name.ToUpper <> "METADATA.XML" Then
                                    Dim IdentifiantMedecin As String = splEntete(1)
                                    Dim annule As Boolean = False
                                    Dim nomDocumentDansBase = chargerFichierCDALoc(memPJ, folderPath, IdentifiantMedecin, annule)
                                    ' Cancellation stops the whole message: streams are closed and
                                    ' False is returned before the attach pass runs.
                                    If annule = True Then

                                        flagOK = False

                                        If ajoutHistorique Then
                                            Dim ipp As INDIVIDU_INS = OutilsCDA.getInformationsPatient(splEntete)
                                            Communication_librairie.ajouteHistoriqueCDAPatientInconnu(folderPath, splEntete)

                                        End If
                                        memPJ.Close()
                                        zipEntryStream.Close()
                                        zpFile.Dispose()
                                        ' Clearing these keeps the outer Finally from disposing
                                        ' them again.
                                        zpFile = Nothing
                                        stream.Close()
                                        stream = Nothing
                                        Return False
                                    End If

                                    ' recherche du PDF
                                    For Each fich As String In Directory.EnumerateFiles(folderPath)
                                        If path.getextension(fich).ToUpper = ".PDF" Then contientPDF = True : Exit For
                                    Next

                                    ' Or does not short-circuit. History is skipped only when a
                                    ' PDF is in the folder and the CDA type is SYNTH; a PDF with
                                    ' any other type, or no PDF, updates it.
                                    If contientPDF = False Or Not (CDAEnCours.codeTypeCDA = "SYNTH") Then
                                        Communication_librairie.majHistoriqueDocument(nomDocumentDansBase)

                                    End If

                                End If

                            End If
                        Catch ex As Exception
                            ' One failing entry marks the message as failed, but the next entries
                            ' still run.
                            flagOK = False
                            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
                        Finally

                            memPJ.Close()
                            zipEntryStream.Close()

                        End Try

                    End If

                Next

                zpFile.Dispose()
                zpFile = Nothing
                stream.Close()
                stream = Nothing
                Finally
                    If zpFile IsNot Nothing Then zpFile.Dispose()
                    If stream IsNot Nothing Then stream.Close()
                End Try
            Else

                'gestion messages DGS
                If splEntete(1).ToUpper.Contains("DGS-URGENT") Then
                    If afficheDGSUrgent Then
                        ' For "a\r\nb\r\nc\r\nbody", third is 7 and the alert text is "\r\nbody".
                        ' With fewer than three CRLF, third is -1 and Substring throws outside the
                        ' Try.
                        Dim first As Integer = entete.IndexOf(vbCrLf)
                        Dim second As Integer = entete.IndexOf(vbCrLf, first + 1)
                        Dim third As Integer = entete.IndexOf(vbCrLf, second + 1)
                        Dim message As String = entete.Substring(third, entete.Length - third)

                        Try
                            MessageUrgent._MessageUrgent(message)
                            ' A shown alert deletes the folder and returns, skipping the attach
                            ' pass.
                            Directory.Delete(folderPath, True)
                            Return flagOK
                        Catch ex As Exception
                            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
                        End Try
                    End If

                End If


            End If
        Next


        ' Recherche et traitement du cda
        For Each fichier As String In Directory.EnumerateFiles(folderPath)
            If (Path.GetFileName(fichier) = "entete.txt") Then
                Continue For
            End If

            ' And binds tighter than Or, so PDFs are always attached, while other files are
            ' attached only when no CDA is held and the header is not XDM. CDAEnCours is
            ' module-level and is cleared at the start of each call.
            If CDAEnCours.contenuFichier Is Nothing And namespaceFirstLine = False Or Path.GetExtension(fichier).ToUpper = ".PDF" Then

                ' When no patient is found in the header lines, the file is not attached.
                Dim dosMed As INDIVIDU_INS = OutilsCDA.getInformationsPatient(splEntete)
                If dosMed IsNot Nothing Then
                    If Path.GetExtension(fichier).ToUpper = ".PDF" Then contientPDF = True

                    Communication_librairie.addLog("Ajout des pieces jointes dans le dossier patient pour : " & dosMed.nom_naissance.ToUpper & " " & dosMed.prenom.ToLower & " (" & dosMed.DateNaissance & ")")
                    ' namespaceFirstLine is passed as avecCDA; the returned Boolean is not
                    ' checked.
                    Communication_librairie.ajouterPiecesJointesDossierPatient(namespaceFirstLine, fichier, splEntete(0), ligneSujet, dosMed.nom_naissance, dosMed.prenom, dosMed.DateNaissance)
                End If

            End If

        Next

        ' False when any ZIP entry threw; True even when nothing was attached.
        Return flagOK
    End Function

End Module
