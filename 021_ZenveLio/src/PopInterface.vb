' Reads a mailbox through one shared client, which is either POP3 or IMAP-backed, and sorts each
' message by its subject, envelope headers and part content descriptions. It turns each message
' into files in an input folder, an error folder or a conversion folder. Control runs from one of
' the initialiser methods, through pop_recevoir or imap_recevoir, and into
' PRIVE_TraiterMessagesRecus once per message, which asks PRIVE_GetNewFileName for collision-free
' names. A message is deleted from the server only when the per-message routine reports at least
' one item taken and the ini setting allows deletion. Option Compare Text makes the string =
' comparisons, Left$ tests and Select Case tests below case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Net.Security
Imports OpenPop.Mime
Imports OpenPop.Mime.Header
Imports OpenPop.Pop3
Imports Teleservices

Namespace ZenveLio
''' <summary>
''' Holds one client for the whole session; callers run initialiserClientPOP or
''' initialiserClientIMAP before any receive or diagnostic call, and disposeClient when done.
''' </summary>
Friend Class PopInterface

    ''' <summary>
    ''' Shared by every method; it is Nothing until an initialiser runs and again after
    ''' disposeClient.
    ''' </summary>
    Private popClient As Pop3Client = Nothing
    ''' <summary>
    ''' Both prefixes are compared as whole values, not as prefixes, against the subject and the
    ''' ORIGINAL-ENVELOPE-ID header; only this first constant is also searched inside subjects with
    ''' Contains.
    ''' </summary>
    Private Const FISISV_PREFIXE_MESSAGES As String = "SV140700/"
    Private Const FISISV_PREFIXE_MESSAGES_DRE As String = "DR140700/"

    ''' <summary>
    ''' Copied into the client only by initialiserClientPOP, so both fields must be set before that
    ''' call to take effect; the IMAP initialiser does not pass them on.
    ''' </summary>
    Public modeDiagnostic As Boolean = False
    Public DiagFichier As String = ""

    ''' <summary>
    ''' Resetting the reference to Nothing makes a repeated call a no-op and lets an initialiser
    ''' create a fresh client afterwards.
    ''' </summary>
    Sub disposeClient()
        If popClient IsNot Nothing Then
            popClient.Dispose()
            popClient = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Builds a new client and hands it the diagnostic settings and user name before connecting. It
    ''' then connects with 60000 ms timeouts and authenticates, in that order, since authentication
    ''' needs an open connection. forcerValidation picks the certificate callback for the TLS
    ''' handshake: AcceptAllCertifications when True, ValidateServerCertificate otherwise. Any
    ''' earlier client reference is overwritten.
    ''' </summary>
    Public Sub initialiserClientPOP(popServeur As String, port As Integer, useSsl As Boolean, username As String, password As String, authMethod As AuthenticationMethod, Optional forcerValidation As Boolean = False)

        popClient = New Pop3Client
        popClient.modeDiagnostic = modeDiagnostic
        popClient.mailClient = username
        popClient.DiagFichier = DiagFichier
        If forcerValidation Then
            popClient.Connect(popServeur, port, useSsl, 60000, 60000, AddressOf Teleservices.mAssistantMaj.AcceptAllCertifications)
        Else
            popClient.Connect(popServeur, port, useSsl, 60000, 60000, AddressOf Teleservices.SMTPUtil.ValidateServerCertificate)
        End If
        popClient.Authenticate(username, password, authMethod)
    End Sub

    ''' <summary>
    ''' Marks the client as IMAP-backed and logs in through the attached IMAP object before calling
    ''' Connect, always with ValidateServerCertificate. No Authenticate call follows; the
    ''' credentials go only to the IMAP login. Convert.ToUInt16 throws OverflowException for a port
    ''' outside 0 to 65535.
    ''' </summary>
    Public Sub initialiserClientIMAP(popServeur As String, port As Integer, useSsl As Boolean, username As String, password As String, authMethod As AuthenticationMethod)

        popClient = New Pop3Client
        popClient.estIMAP = True
        popClient.imapClient = New Joshi.Utils.Imap.Imap
        popClient.mailClient = username
        popClient.imapClient.Login(popServeur, Convert.ToUInt16(port), username, password, useSsl)
        popClient.Connect(popServeur, port, useSsl, 60000, 60000, AddressOf Teleservices.SMTPUtil.ValidateServerCertificate)

    End Sub

    ''' <summary>
    ''' Only logs the message count reported by the client; the result is always True, and without a
    ''' prior initialiser the call fails on the Nothing client.
    ''' </summary>
    Public Function lancerDiagnostic() As Boolean
        Dim nb = popClient.GetMessageCount
        mDiagnostic.DiagLog(False, "Nombre de messages : " & nb, True)

        Return True

    End Function

    ''' <summary>
    ''' Walks message numbers 1 to the count taken at the start, hands each to
    ''' PRIVE_TraiterMessagesRecus and deletes those that yielded at least one item. Under POP3,
    ''' DELE only marks a message and numbers stay fixed for the session, so deleting inside the
    ''' loop does not shift later numbers. The result is always 0, whatever was processed.
    ''' </summary>
    Public Function pop_recevoir(BALpath As String, BALpathErr As String, subject As String) As Integer

        'traite les accusés de réception et réception XMl

        'on ne s'occupe pas du message diagnostic
        'un message rattaché à un ARL contient l'ARL et un document (RR ou SO)
        'un accusé de réception : Sub = ARP/..
        'si diagnostic jobTree donc subject = RR/
        'si diagnostic notifyeventsjob subject = SO/

        Dim lNbMsg As Integer
        Dim lNbMessagesATraiter As Integer

        ' The count is read once; mail arriving during the loop waits for the next call.
        lNbMessagesATraiter = popClient.GetMessageCount

        Dim lNbMsgPris As Integer

        For lNbMsg = 1 To lNbMessagesATraiter
            lNbMsgPris = PRIVE_TraiterMessagesRecus(lNbMsg, BALpath, BALpathErr, subject)
            If lNbMsgPris > 0 Then
                ' Re-read for every handled message. When
                ' general/nePasSupprimerLesMessagesDeLaBoite equals 1, handled messages stay on
                ' the server and are seen again by the next run; the default 0 means delete.
                If 1 = declare32.GetPrivateProfileint("general", "nePasSupprimerLesMessagesDeLaBoite", 0, structures_publiques_generales.tcecini) Then
                    'le message est conservé dans la boîte
                Else
                    popClient.DeleteMessage(lNbMsg)
                End If
            End If
        Next lNbMsg

        Return 0

    End Function
    ''' <summary>
    ''' Opens INBOX on the IMAP object first, then reuses the POP loop unchanged, so IMAP messages
    ''' follow the same classification and deletion rules.
    ''' </summary>
    Public Function imap_recevoir(BALpath As String, BALpathErr As String, subject As String) As Integer

        popClient.imapClient.ExamineFolder("INBOX")
        Return pop_recevoir(BALpath, BALpathErr, subject)

    End Function

    ''' <summary>
    ''' Returns a full path for a new file. The content type picks a tag and a folder, then a name
    ''' is chosen that exists neither in the TMP staging folder nor in the target folder. Numbered
    ''' names continue from the highest number the RECEPTION_ARL table already records for the
    ''' mailbox and tag, so numbers already stored in the database are skipped without probing the
    ''' disk for each one.
    ''' </summary>
    Public Function PRIVE_GetNewFileName(pcnttype As String, pInPath As String, pErrPath As String, pFileName As String) As String

        'renvoie un nom de fichier robuste à la concurrence des appels

        Dim typestr As String
        Dim myPath As String = ""
        Dim lpath As String

        ' Each prefix maps to a tag and chooses pInPath for files to process or pErrPath for
        ' rejects and notices. For example, "ARLTEST/SEH" gives ARL in pInPath,
        ' "SERVICE/REJET_VIRUS" gives VIR in pErrPath, and anything unmatched gives XXX in
        ' pErrPath.
        If Left$(pcnttype, 3) = "ARL" Then
            typestr = "ARL"
            lpath = pInPath
        ElseIf Left$(pcnttype, 2) = "RR" Then
            typestr = "RR"
            lpath = pInPath
        ElseIf Left$(pcnttype, 3) = "ART" Then
            typestr = "ART"
            lpath = pInPath
        ElseIf Left$(pcnttype, 3) = "RSP" Then
            typestr = "RSP"
            lpath = pInPath
        ElseIf Left$(pcnttype, 3) = "REM" Then
            typestr = "REM"
            lpath = pErrPath
        ElseIf Left$(pcnttype, 18) = "SERVICE/REJET_SMTP" Then
            typestr = "MES"
            lpath = pErrPath
        ElseIf Left$(pcnttype, 21) = "SERVICE/REJET_FICHIER" Then
            typestr = "FIC"
            lpath = pErrPath
        ElseIf Left$(pcnttype, 19) = "SERVICE/REJET_VIRUS" Then
            typestr = "VIR"
            lpath = pErrPath
        ElseIf Left$(pcnttype, 18) = "SERVICE/OPPV_LISTE" Then
            typestr = "OPP"
            lpath = pErrPath
        ElseIf Left$(pcnttype, 21) = "SERVICE/AR_PROVISOIRE" Then
            typestr = "ARP"
            lpath = pErrPath
        ElseIf Left$(pcnttype, 21) = "SERVICE/FICHIER_NORME" Then
            typestr = "CNV"
            lpath = pInPath
        ElseIf Left$(pcnttype, 21) = "SO" Then
            typestr = "SCOR"
            lpath = pInPath
        Else
            typestr = "XXX"
            lpath = pErrPath
        End If

        'recherche un nom de fichier libre si une racine de nom d'entreprise est donnée en paramètre
        If pFileName.Length > 0 Then

            myPath = lpath
            myPath &= typestr
            myPath &= pFileName

            'On prend le premier nom que l'on trouve
            If Not File.Exists(myPath) Then
                Return myPath
            End If
        End If

        'recherche la valeur maximale du numéro de fichier commençant par typestr
        Dim myNomFichierMax As Integer
        Dim dirs As String()

        myNomFichierMax = 0
        ' The mailbox code is the third segment from the end. With a trailing backslash,
        ' "C:\d\BAL\in\" splits into C:, d, BAL, in and an empty string, giving BAL. A path with
        ' fewer than three segments makes the index negative and throws.
        dirs = lpath.Split("\"c)
        Dim Bal As String = dirs(dirs.Length - 3)
        ' Quotes in the mailbox code are doubled for the SQL literal; the tag needs no escaping
        ' because it comes from the fixed list above. The * wildcard is the Access/DAO form of
        ' LIKE.
        Dim sql As String = "SELECT * From RECEPTION_ARL WHERE (((RECEPTION_ARL.REC_CODEBAL)='" & Replace(Bal, "'", "''") & "') AND ((RECEPTION_ARL.REC_NOM_FICHIER) LIKE '" & typestr & "*'));"
        Dim rs As DAO.Recordset
        rs = accesbd32.base_envoi.OpenRecordset(sql)
        Dim lnomFichier As String
        Dim derniercar As String

        Do While Not rs.EOF
            lnomFichier = rs.Fields("REC_NOM_FICHIER").Value
            ' Strips the tag and keeps only purely numeric remainders. With tag RR, rows RR00041
            ' and RR00007 give a maximum of 41, while with tag ARL a row ARL00012.zip fails
            ' IsNumeric and is ignored.
            derniercar = Right$(lnomFichier, lnomFichier.Length - typestr.Length)
            If IsNumeric(derniercar) Then
                If Val(derniercar) > myNomFichierMax Then
                    myNomFichierMax = Val(derniercar)
                End If
            End If
            rs.MoveNext()
        Loop
        rs.Close()

        'recherche un nom de fichier libre
        'On prend le plus grand nom que l'on connait incrémenté de 1 pour être plus rapide
        For NumSeq = myNomFichierMax + 1 To 99999

            Dim Myfolder As String
            Dim Myfolder2 As String
            ' The TMP folder is built by appending TMP to lpath without its trailing backslash, so
            ' "C:\d\BAL\in\" gives "C:\d\BAL\inTMP\". Myfolder2 is lpath with exactly one trailing
            ' backslash. The TMP folder is created on first use.
            If Right$(lpath, 1) <> "\" Then
                Myfolder = lpath & "TMP\"
                Myfolder2 = lpath & "\"
            Else
                Myfolder = Left(lpath, lpath.Length - 1) & "TMP\"
                Myfolder2 = Left(lpath, lpath.Length - 1) & "\"
            End If

            If Not Directory.Exists(Myfolder) Then
                Directory.CreateDirectory(Myfolder)
            End If

            Dim newFilename As String
            newFilename = typestr
            If pFileName IsNot Nothing Then
                newFilename &= pFileName
            End If
            ' A name is the tag, the optional root and a five-digit zero-padded counter, e.g.
            ' RR00042; only the two SEH ARL types get a .zip suffix.
            newFilename &= Convert.ToString(NumSeq).PadLeft(5, "0"c)

            If pcnttype = "ARLTEST/SEH" Or pcnttype = "ARL/SEH" Then
                newFilename &= ".zip"
            End If

            myPath = Myfolder & newFilename

            'On prend le premier nom que l'on trouve
            If Not File.Exists(myPath) And Not File.Exists(Myfolder2 & newFilename) Then
                Return myPath
            End If

        Next

        Return myPath

    End Function

    ''' <summary>
    ''' Finds where the header block ends by scanning for a blank line written as either LF LF or LF
    ''' CR LF, and returns the index of the last LF of that pair. For the bytes A CR LF CR LF B, the
    ''' match starts at index 2 and 4 is returned. With no blank line it returns Length - 1, which
    ''' is -1 for an empty array.
    ''' </summary>
    Private Shared Function FindHeaderEndPosition(ByVal messageContent As Byte()) As Integer
        If messageContent Is Nothing Then
            Throw New ArgumentNullException("messageContent")
        End If
        Dim iStop As Integer = messageContent.Length - 1
        For i As Integer = 0 To iStop
            ' The i + 1 and i + 2 bounds tests keep the look-ahead inside the array when an LF is
            ' the last or second-to-last byte. And does not short-circuit, but each further array
            ' read sits inside the If, so it runs only after its bound has held.
            If messageContent(i) = 10 And i + 1 < messageContent.Length Then
                If messageContent(i + 1) = 10 Then
                    Return i + 1
                End If

                If messageContent(i + 1) = 13 And i + 2 < messageContent.Length Then
                    If messageContent(i + 2) = 10 Then
                        Return i + 2
                    End If
                End If
            End If
        Next

        Return messageContent.Length - 1
    End Function

    ''' <summary>
    ''' Decides whether a message is a delivery failure notice. It is one when REPORTING-MTA and
    ''' ORIGINAL-ENVELOPE-ID are both present and ACTION equals FAILED. It is also one when the
    ''' subject equals one of the two prefix constants exactly and the content description is FSE or
    ''' DRE.
    ''' </summary>
    Function avisDeNonRemise(ByVal header As MessageHeader) As Boolean
        Dim Subject = header.Subject
        Dim estUnMessage As Boolean = False
        Select Case Subject
            Case FISISV_PREFIXE_MESSAGES, FISISV_PREFIXE_MESSAGES_DRE
                estUnMessage = True
        End Select

        Dim contentDescription = header.ContentDescription
        Dim estUnMessage2 As Boolean = False

        Select Case contentDescription
            Case "FSE", "DRE"
                estUnMessage2 = True
        End Select

        ' If ACTION is Nothing, the = comparison treats it as an empty string and yields False
        ' rather than an error; under Option Compare Text, "failed" also matches FAILED.
        Dim etat = header.UnknownHeaders.Item("ACTION")
        Dim mtaServeur = header.UnknownHeaders.Item("REPORTING-MTA")

        If (mtaServeur IsNot Nothing And (etat = "FAILED" And header.UnknownHeaders.Item("ORIGINAL-ENVELOPE-ID") IsNot Nothing)) _
                    Or (estUnMessage2 And estUnMessage) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns the third segment from the end of a path, the same mailbox code PRIVE_GetNewFileName
    ''' derives. It falls back to the whole input instead of throwing when there are fewer than
    ''' three segments.
    ''' </summary>
    Function getBalFromPath(pInPath As String) As String
        Dim chemins As String()
        chemins = pInPath.Split("\"c)
        If chemins.Length >= 3 Then
            Return chemins(chemins.Length - 3)
        End If
        Return pInPath
    End Function

    ''' <summary>
    ''' Handles one message and returns how many items it took; pop_recevoir deletes the message
    ''' only when this is above 0. Delivery failure notices become REM report files, accepted
    ''' subjects have their ARL, RSP, ART or SERVICE attachments saved, and RR/ or SO/ subjects
    ''' become single result files. Every early exit returns 0, so the message stays on the server.
    ''' Body retrieval failures ask the user whether to delete the message.
    ''' </summary>
    Public Function PRIVE_TraiterMessagesRecus(messageNumber As Integer, pInPath As String, pErrPath As String, pSelectSujet As String) As Integer
        'traite les accusés de réception et réception XMl

        'on ne s'occupe pas du message diagnostic
        'un message rattaché à un ARL contient l'ARL et un document (RR ou SO)
        'un accusé de réception : Sub = ARP/..
        'si diagnostic jobTree donc subject = RR/

        Dim lnombremessagespris As Long = 0
        Dim lSel As String
        Dim lascquittement As String
        Dim lFileName As String
        Dim lHeader As MessageHeader
        Dim subjectdebut As String
        Try
            ' A header parse failure logs the message number with the exception text and stack,
            ' then returns 0, leaving the message in place.
            lHeader = popClient.GetMessageHeaders(messageNumber)

        Catch argumentException As ArgumentException
            Dim message As String
            If argumentException.InnerException Is Nothing Then
                message = "format du message " & messageNumber & " invalide" & vbCrLf & argumentException.Message & " " & argumentException.StackTrace
            Else
                message = "format du message " & messageNumber & " invalide" & vbCrLf & argumentException.Message & " " & argumentException.InnerException.Message & " " & argumentException.StackTrace
            End If

            interface_entree_generale_librairie.Log(message)
            PRIVE_TraiterMessagesRecus = 0
            Exit Function
        End Try

        subjectdebut = "CONV"
        If lHeader.Date.Contains("Dec 2023") Then

            subjectdebut = subjectdebut

        End If
        ' Builds the alternate subject start by replacing the first two characters of pSelectSujet
        ' with CONV, so "SV/ABC" gives "CONV/ABC"; pSelectSujet needs at least two characters or
        ' Right throws.
        subjectdebut &= Right(pSelectSujet, pSelectSujet.Length - 2)

        ' The envelope id is kept only when it equals one of the two prefix constants. Otherwise
        ' it is cleared to Nothing, so the REM branch below falls back to the subject.
        lSel = lHeader.UnknownHeaders.Item("ORIGINAL-ENVELOPE-ID")
        Select Case lSel
            Case FISISV_PREFIXE_MESSAGES, FISISV_PREFIXE_MESSAGES_DRE
            Case Else
                lSel = Nothing
        End Select
        Dim lSubject = lHeader.Subject
        Dim contentDescription = lHeader.ContentDescription
        Dim etat = lHeader.UnknownHeaders.Item("ACTION")
        Dim mtaServeur = lHeader.UnknownHeaders.Item("REPORTING-MTA")

        If avisDeNonRemise(lHeader) Then

            ' The REM type always lands in pErrPath under the REM tag, so passing pErrPath twice
            ' changes nothing; the returned path is in the error folder's TMP sibling.
            lFileName = PRIVE_GetNewFileName("REM", pErrPath, pErrPath, "")
            If lSel IsNot Nothing Then

                ' The report file is written as ini-style keys holding the envelope id and a
                ' failed action. The notice counts as taken only if the envelope id or the subject
                ' carries the first prefix; otherwise nothing is written and the message is kept.
                declare32.WritePrivateProfileString("Report", "MsgEnvID", lSel, lFileName)
                declare32.WritePrivateProfileString("Notif1", "Action", "failed", lFileName)
                lnombremessagespris += 1

            Else
                If lSubject.Contains(FISISV_PREFIXE_MESSAGES) Then
                    declare32.WritePrivateProfileString("Report", "MsgEnvID", lSubject, lFileName)
                    declare32.WritePrivateProfileString("Notif1", "Action", "failed", lFileName)
                    lnombremessagespris += 1

                End If


            End If

            ' When general/traitementRSPARLDeLaBaseSeulement is 1, the report is handed to the
            ' transmission routine with its bare file name and the mailbox code of pInPath. A
            ' False result returns 0, keeping the message although the report file already exists.
            If 1 = declare32.GetPrivateProfileint("general", "traitementRSPARLDeLaBaseSeulement", 0, structures_publiques_generales.tcecini) Then

                Dim nomFichier As FileInfo
                nomFichier = New FileInfo(lFileName)

                If Not Transmit.TransTraiterUnARLouRSP_BALin(True, nomFichier.Name, getBalFromPath(pInPath), lFileName) Then
                    Return 0
                End If
            End If

        Else
            ' Messages without a subject are left untouched.
            If lSubject Is Nothing Then Return 0

            Dim neededSubject As Boolean = False
            ' Compares the subject with pSelectSujet while ignoring the first two characters of
            ' both. pSelectSujet "SV/ABC" matches subject "XY/ABC123" because both give "/ABC"
            ' from index 2; subjects shorter than pSelectSujet never match.
            If lSubject.Length >= 2 Then
                If lSubject.Length >= pSelectSujet.Length Then
                    If lSubject.Substring(2, pSelectSujet.Length - 2) = pSelectSujet.Substring(2, pSelectSujet.Length - 2) Then
                        neededSubject = True
                    End If
                End If
            End If

            'saute les RSP : fichiers inconnus générant des sub = RSP/20110414.CNV & ERR / 20110414-1 vide
            'saute aussi jobtree, traite les sub = ARP / 20110301_1JVRR_DEMAT.CNV et SV// (notifydeliveryevents)

            If neededSubject _
                    Or Left$(lSubject, 4) = "AR_P" _
                    Or Left$(lSubject, subjectdebut.Length) = subjectdebut _
                    Or Left$(lSubject, 4) = "SV//" _
                    Or Left$(lSubject, 4) = "ART/" Then
                Dim pj As List(Of MessagePart)
                Try
                    ' An attachment retrieval error shows a Yes/No box naming the message, and Yes
                    ' deletes it at once. Either way 0 is returned, so pop_recevoir does not issue
                    ' a second delete.
                    pj = popClient.GetPiecesJointes(messageNumber)
                Catch closeException As Exception
                    Dim message As String
                    If closeException.InnerException Is Nothing Then
                        message = "format du message " & messageNumber & " invalide" & vbCrLf & closeException.Message & " " & closeException.StackTrace & vbCrLf & "Detruire ce message ? "
                    Else
                        message = "format du message " & messageNumber & " invalide" & vbCrLf & closeException.Message & " " & closeException.InnerException.Message & " " & closeException.StackTrace & vbCrLf & "Detruire ce message ? "
                    End If

                    If MsgBox(message, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        popClient.DeleteMessage(messageNumber)
                    End If
                    PRIVE_TraiterMessagesRecus = 0
                    Exit Function
                End Try
                ' Each qualifying attachment adds 1 to the count, so the result can exceed 1;
                ' attachments whose description starts otherwise are skipped and not counted.
                For cnt As Integer = 0 To pj.Count - 1


                    Dim lContentDescription = pj(cnt).ContentDescription

                    If Left$(lContentDescription, 3) = "ARL" _
                            Or Left$(lContentDescription, 3) = "RSP" _
                            Or Left$(lContentDescription, 3) = "ART" _
                            Or Left$(lContentDescription, 7) = "SERVICE" Then
                        'le nom de fichier est bien un Arl ou RSP ou art
                        'lContentDescription ne commence pas par FIC , SER ; REM ; ERR

                        Dim lCnType As String
                        lCnType = "SERVICE/FICHIER_NORME"

                        ' SERVICE/FICHIER_NORME attachments go to the conversion folder rather
                        ' than to pInPath, and only after the sender check passes.
                        If Left$(lContentDescription, lCnType.Length) = lCnType Then

                            'pas une ARL
                            'valide son emetteur puis change l'ecran de destination
                            Dim cheinConv = pInPath.Substring(0, pInPath.LastIndexOf("\") - 2)
                            Dim ssAlocation = New String(" "c, 255)
                            ' GetPrivateProfileString returns the number of characters copied into
                            ' the 255-space buffer, so Left trims the padding.
                            Dim ss = declare32.GetPrivateProfileString("RSS", "balconvpath", "Conv\", ssAlocation, 255, structures_publiques_generales.tcecini)

                            Dim ssnorm = Left(ssAlocation, ss)
                            lFileName = cheinConv & ssnorm
                            lFileName &= Path.GetFileName(pj(cnt).FileName)

                            ' A rejected sender stops the whole attachment loop before this file
                            ' is written; items counted earlier still count.
                            If Not Transmit.verifierEmetteurFichier(lHeader.From.Address, pj(cnt).FileName, lSubject) Then
                                Exit For
                            End If

                        Else

                            ' Named attachments keep their own name directly in pInPath, and
                            ' FileMode.Create below overwrites any file of that name; nameless
                            ' ones get a numbered name in the TMP staging folder.
                            Dim lNomPieceJointe As String = Path.GetFileName(pj(cnt).FileName)
                            If lNomPieceJointe.Length = 0 Or lNomPieceJointe = "(no name)" Then
                                lFileName = PRIVE_GetNewFileName(lContentDescription, pInPath, pErrPath, "")
                            Else
                                lFileName = pInPath
                                lFileName &= lNomPieceJointe
                            End If

                        End If

                        Dim content As Byte() = pj(cnt).Body
                        Dim ClientStream As FileStream
                        ClientStream = File.Open(lFileName, FileMode.Create)
                        ClientStream.Write(content, 0, content.Length)
                        ClientStream.Close()

                        'on Decode s'il est compressé
                        If lContentDescription.Substring(lContentDescription.Length - 2, 2) = "/Z" Then
                            Fisisv32.FISISV_ZLIB_Decompresser_GZIP(lFileName)
                        End If

                        'pas de DRE  ni de FSE
                        If Left$(lContentDescription, 3) = "ARL" Or Left$(lContentDescription, 3) = "RSP" Then


                            'renome l'entete pour agir comme un ARL ou un ETR
                            If declare32.GetPrivateProfileint("Options", "GenererETx", -1, structures_publiques_generales.fisisv32ini) Then

                                ' Copies the saved path with the first three characters of its
                                ' file name replaced by ETA for ARL or ETR for RSP, so
                                ' "...\in\ARL00012" becomes "...\in\ETA00012". The header's raw
                                ' message bytes are then written there. The file name needs at
                                ' least three characters.
                                lascquittement = lFileName
                                Dim nomreponse As String = ""
                                If Left$(lContentDescription, 3) = "ARL" Then
                                    nomreponse = "ETA"
                                Else
                                    nomreponse = "ETR"
                                End If
                                Dim chararry = lascquittement.ToCharArray
                                nomreponse.CopyTo(0, chararry, lascquittement.LastIndexOf("\") + 1, 3)
                                Dim ClientStream2 As FileStream
                                ClientStream2 = File.Open(New String(chararry), FileMode.Create)
                                ClientStream2.Write(lHeader.rawMessage, 0, lHeader.rawMessage.Length)
                                ClientStream2.Close()

                            End If


                            ' Same database-only hand-off as in the REM branch; a False result
                            ' returns 0 in mid-loop, so later attachments are not saved and the
                            ' message is kept.
                            If 1 = declare32.GetPrivateProfileint("general", "traitementRSPARLDeLaBaseSeulement", 0, structures_publiques_generales.tcecini) Then
                                Dim nomFichier As FileInfo
                                nomFichier = New FileInfo(lFileName)

                                If Not Transmit.TransTraiterUnARLouRSP_BALin(True, nomFichier.Name, getBalFromPath(pInPath), lFileName) Then
                                    Return 0
                                End If
                            End If

                        End If

                        ' Other SERVICE attachments get the first In-Reply-To id added to their
                        ' saved file under TransCAM/InReplyTo.
                        If Left$(lContentDescription, lCnType.Length) = lCnType Then
                            'fichier norme : rien à ajouter
                        Else
                            If Left$(lContentDescription, 7) = "SERVICE" Then
                                If lHeader.InReplyTo.Count > 0 Then
                                    declare32.WritePrivateProfileString("TransCAM", "InReplyTo", lHeader.InReplyTo.Item(0), lFileName)
                                End If
                            End If
                        End If
                        lnombremessagespris += 1

                    End If

                Next cnt

            ElseIf lSubject.Length > 2 Then

                ' Both built strings keep the subject from index 3, so each Left$ test below is
                ' true exactly when the subject starts with RR/ or SO/, ignoring case.
                Dim lsub = "RR/" & lSubject.Substring(3, lSubject.Length - 3)
                Dim ssub As String = "SO/" & lSubject.Substring(3, lSubject.Length - 3)

                If Left$(lSubject, lsub.Length) = lsub Then
                    'si pas de réponse demandée pas de réponse donnée
                    lFileName = PRIVE_GetNewFileName("RR", pInPath, pErrPath, "")

                    If lHeader.InReplyTo.Count > 0 Then
                        Dim s = lHeader.InReplyTo.Item(0)
                        If s.Length > 0 Then
                            declare32.WritePrivateProfileString("TransCAM", "InReplyTo", s, lFileName)
                        End If
                    End If

                    If lSubject.Length > 0 Then
                        Dim isplash As Integer = -1
                        ' Looks for the first slash or backslash after the three-character prefix.
                        ' The text after it must be at least 14 characters and is read as year,
                        ' month, day, hour, minute and second. A tail AAAAMMJJhhmmss yields
                        ' DateARL JJ/MM/AAAA and HeureARL hh:mm:ss. A separator right after the
                        ' prefix (isplash 0) skips this.
                        isplash = lSubject.Substring(3, lSubject.Length - 3).IndexOfAny(New Char() {CChar("/"), CChar("\")})
                        If isplash > 0 AndAlso lSubject.Length - 3 - isplash - 1 >= 14 Then
                            Dim TimeString As String
                            Dim Heure = lSubject.Substring(3 + isplash + 1, lSubject.Length - 3 - isplash - 1)
                            TimeString = Heure.Substring(6, 2) + "/" + Heure.Substring(4, 2) + "/" + Heure.Substring(0, 4)
                            declare32.WritePrivateProfileString("TransCAM", "DateARL", TimeString, lFileName)
                            TimeString = Heure.Substring(8, 2) + ":" + Heure.Substring(10, 2) + ":" + Heure.Substring(12, 2)
                            declare32.WritePrivateProfileString("TransCAM", "HeureARL", TimeString, lFileName)
                        End If
                    End If

                    'SERVICE/OPPV_VALIDEE
                    If lHeader.ContentDescription.Length > 0 Then
                        ' SERVICE answers need the full message. The first attachment is decoded
                        ' as ASCII to locate [DIAG], and because ASCII decoding maps one byte to
                        ' one character, the string index is also the byte offset used when
                        ' appending.
                        If Left(lHeader.ContentDescription, 7) = "SERVICE" Then
                            Dim mail2 As Message
                            Try
                                ' Same delete prompt and 0 result as for attachment errors.
                                mail2 = popClient.GetMessage(messageNumber)
                            Catch closeException As Exception
                                Dim message As String
                                If closeException.InnerException Is Nothing Then
                                    message = "format du message " & messageNumber & " invalide" & vbCrLf & closeException.Message & " " & closeException.StackTrace & vbCrLf & "Detruire ce message ? "
                                Else
                                    message = "format du message " & messageNumber & " invalide" & vbCrLf & closeException.Message & " " & closeException.InnerException.Message & " " & closeException.StackTrace & vbCrLf & "Detruire ce message ? "
                                End If

                                If MsgBox(message, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                    popClient.DeleteMessage(messageNumber)
                                End If
                                PRIVE_TraiterMessagesRecus = 0
                                Exit Function
                            End Try
                            Dim html As List(Of MessagePart) = mail2.FindAllAttachments()
                            Dim erreur As String = If(html.Count > 0, System.Text.Encoding.ASCII.GetString(html(0).Body), "")
                            Dim lastpos = erreur.IndexOf("[DIAG]")
                            ' The Erreur key gets the subject text after its last slash or
                            ' backslash. The file then receives the attachment from [DIAG] to its
                            ' end, or nothing when [DIAG] is absent or there is no attachment.
                            Dim isplash = lSubject.LastIndexOfAny(New Char() {CChar("/"), CChar("\")})
                            declare32.WritePrivateProfileString("TransCAM", "Erreur", lSubject.Substring(isplash + 1, lSubject.Length - isplash - 1), lFileName)

                            Dim ClientStream2 As FileStream
                            ClientStream2 = File.Open(lFileName, FileMode.Append)
                            If lastpos >= 0 Then ClientStream2.Write(html(0).Body, lastpos, html(0).Body.Length - lastpos)
                            ClientStream2.Close()
                        End If
                    End If

                    ' Counted whether or not a SERVICE description was present.
                    lnombremessagespris += 1

                ElseIf Left$(lSubject, ssub.Length) = ssub Then
                    'si pas de réponse demandée pas de réponse donnée

                    If lHeader.ContentDescription.Length > 0 Then
                        ' SERVICE answers are named from the description itself, so
                        ' SERVICE/REJET_SMTP becomes an MES file in pErrPath, and they get the
                        ' same InReplyTo, DateARL and HeureARL keys as RR/ results. ARL
                        ' descriptions map through the same table, and anything else becomes a
                        ' SCOR file in pInPath.
                        If Left$(lHeader.ContentDescription, 7) = "SERVICE" Then
                            lFileName = PRIVE_GetNewFileName(lHeader.ContentDescription, pInPath, pErrPath, "")
                            If lHeader.InReplyTo.Count > 0 Then
                                Dim s = lHeader.InReplyTo.Item(0)
                                If s.Length > 0 Then
                                    declare32.WritePrivateProfileString("TransCAM", "InReplyTo", s, lFileName)
                                End If
                            End If

                            If lSubject.Length > 0 Then
                                Dim isplash As Integer = -1
                                isplash = lSubject.Substring(3, lSubject.Length - 3).IndexOfAny(New Char() {CChar("/"), CChar("\")})
                                If isplash > 0 AndAlso lSubject.Length - 3 - isplash - 1 >= 14 Then
                                    Dim TimeString As String
                                    Dim Heure = lSubject.Substring(3 + isplash + 1, lSubject.Length - 3 - isplash - 1)
                                    TimeString = Heure.Substring(6, 2) + "/" + Heure.Substring(4, 2) + "/" + Heure.Substring(0, 4)
                                    declare32.WritePrivateProfileString("TransCAM", "DateARL", TimeString, lFileName)
                                    TimeString = Heure.Substring(8, 2) + ":" + Heure.Substring(10, 2) + ":" + Heure.Substring(12, 2)
                                    declare32.WritePrivateProfileString("TransCAM", "HeureARL", TimeString, lFileName)
                                End If
                            End If

                        ElseIf Left(lHeader.ContentDescription, 3) = "ARL" Then
                            lFileName = PRIVE_GetNewFileName(lHeader.ContentDescription, pInPath, pErrPath, "")

                        Else
                            lFileName = PRIVE_GetNewFileName("SO", pInPath, pErrPath, "")

                        End If
                        Dim mail2 As Message
                        Try
                            ' A closed response stream is reported as a timeout in a blocking
                            ' popup without offering deletion; other failures get the delete
                            ' prompt. Both return 0.
                            mail2 = popClient.GetMessage(messageNumber)
                        Catch closeException As Exception

                            If closeException.Message = "The stream used to retrieve responses from was closed" Then
                                Structures_publiques_services.teleservices_librairie.afficherPopUp("Erreur de récupération du message (timeout), relancez la transmission", popupErreurType.popupErreurbloquant)

                            Else
                                Dim message As String
                                If closeException.InnerException Is Nothing Then
                                    message = "format du message " & messageNumber & " invalide" & vbCrLf & closeException.Message & " " & closeException.StackTrace & vbCrLf & "Detruire ce message ? "
                                Else
                                    message = "format du message " & messageNumber & " invalide" & vbCrLf & closeException.Message & " " & closeException.InnerException.Message & " " & closeException.StackTrace & vbCrLf & "Detruire ce message ? "
                                End If

                                If MsgBox(message, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                    popClient.DeleteMessage(messageNumber)
                                End If
                            End If
                            PRIVE_TraiterMessagesRecus = 0
                            Exit Function

                        End Try
                        Dim html As List(Of MessagePart) = mail2.FindAllAttachments()
                        Dim erreur As String = If(html.Count > 0, System.Text.Encoding.ASCII.GetString(html(0).Body), "")
                        ' Unlike the RR/ path, the whole first attachment is appended from offset
                        ' 0, and SERVICE answers also show its text in a message box before the
                        ' Erreur key is written.
                        Dim lastpos As Integer = 0
                        If Left$(lHeader.ContentDescription, 7) = "SERVICE" Then
                            Dim isplash = lSubject.LastIndexOfAny(New Char() {CChar("/"), CChar("\")})
                            MsgBox("Retour SCOR = " & erreur)
                            declare32.WritePrivateProfileString("TransCAM", "Erreur", lSubject.Substring(isplash + 1, lSubject.Length - isplash - 1), lFileName)
                        End If
                        Dim ClientStream2 As FileStream
                        ClientStream2 = File.Open(lFileName, FileMode.Append)
                        If html.Count > 0 Then ClientStream2.Write(html(0).Body, lastpos, html(0).Body.Length - lastpos)
                        ClientStream2.Close()

                    End If

                    ' Counted even when the content description is empty and no file was written,
                    ' so pop_recevoir still removes such a message.
                    lnombremessagespris += 1

                End If
            End If

        End If
        ' The Long count is narrowed to the Integer return type.
        Return lnombremessagespris
    End Function
End Class

End Namespace
