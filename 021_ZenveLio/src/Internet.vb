' Runs one exchange session per practitioner: it receives incoming mail into local mailbox
' directories, processes what arrived, then sends the pending ENVOI_LOT files by SMTP and marks
' those lots as sent. INTERNETTransferts drives the sequence: optional session init, POP login,
' INTERNETrecevoir, the inbound processing calls, then INTERNETEnvoyerFichiers. The ini key
' general/newPop (default 1) selects the path: at 1 the FISISV_ session calls are skipped and the
' in-process POP/IMAP client is used, otherwise the FISISV_ functions do the work. Each step
' writes its outcome to the globals ResultatTransec and ResultatTransecInt through
' TransEcrireResultat, so the last step to write decides the result that stands. Option Compare
' Text makes string comparisons in this module ignore case.
Option Compare Text

Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports Teleservices
Imports Teleservices.Fisisv32
Imports Teleservices.declare32
Imports Teleservices.Apicrypt32

Namespace ZenveLio
Module Internet

    'entrer des resultats et destinataires dans l'envoilot
    Function INTERNETTransferts(ByVal bJeCause As Boolean) As Short

        '--
        '-- Cette fonction démarre une session internet
        '-- Elle teste s'il y a des messages en attente,
        '-- et récupère tous les ARL et RSP en attente.
        '-- Elle envoie ensuite les ENV/LOT non envoyés
        '--
        '-- Sont accords:
        '-- si bJeCause=False les messages d'erreur sont désactivés
        '-- on accepte ou non le déconnection en fonction
        '-- du paramétrage internet "options"."utiliserCDO"
        '--
        '--
        Dim result As Short = True
        ' Returns -1 when the loop over practitioners ends normally and False (0) on every early
        ' exit or runtime error. bJeCause only hides some message boxes; the noidentnat check and
        ' the failures inside the called functions still show theirs.
        Dim rs1 As DAO.Recordset
        ' ligne is the shared output buffer for GetPrivateProfileString; idps ends up holding the
        ' last processed practitioner's number, which the final disconnect log uses.
        Dim ligne As String, idps As String = "", iresult As Integer
        ' Set once any practitioner has a POP login; it drives the closing "not configured"
        ' message and the legacy close calls.
        Dim bLoginTraite As Short
        ' Set when the one-time initialisation has run, so FISISV_INTERNETinit is called at most
        ' once per run and the final close happens only if it was.
        Dim bMessage As Short
        ' Read once per run; a missing key gives 1, which selects the in-process client and turns
        ' every FISISV_ session call below into iresult = 0.
        Dim Integer_TCEnewPop As Integer

        ' Any runtime error jumps to erreur, which returns 0 without writing a result or restoring
        ' the cursor.
        On Error GoTo erreur
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' GetPrivateProfileString copies into this buffer, so it must be at least the 255
        ' characters passed as its size.
        ligne = VB.Space(255)

        bLoginTraite = False
        bMessage = False

        'vérification du paramétrage newPop dans le fichier TransCAM.ini (newPop=1)
        Integer_TCEnewPop = GetPrivateProfileint("general", "newPop", 1, tcecini)

        '--
        '- ouverture d'une session internet
        '---------------------------------------------------------
        If GetPrivateProfileint("ParamEnv", "situationcourante", 1, tcecini) Then
            ' A nonzero ParamEnv/situationcourante limits the run to the current practitioner
            ' (identtableprat); zero processes every practitioner that has both billing identifier
            ' fields set.
            rs1 = bdd.OpenRecordset("select * from praticien where idps = " & identtableprat & " and noidentfac is not null and cleidentfac is not null", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Else
            rs1 = bdd.OpenRecordset("select * from praticien where noidentfac is not null and cleidentfac is not null", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If

        ' One pass per practitioner row; a practitioner without a Pop3Login entry is skipped
        ' silently.
        Do
            If rs1.EOF Then Exit Do

            ' The billing number and its key are concatenated; this string identifies the
            ' practitioner in logs and is passed to the receive and send steps.
            idps = rs1.Fields("noidentfac").Value & rs1.Fields("cleidentfac").Value

            ' A null national identifier stops the whole run for all practitioners, and this
            ' message box appears even when bJeCause is False.
            If IsDBNull(rs1.Fields("noidentnat").Value) Then

                MsgBox("Enregistrement PRATICIEN non valide (Champ noidentnat invalide)" & vbCrLf & "Télétransmission IMPOSSIBLE" & vbCrLf & "Contactez le support technique TransCAM", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "TransCAM")
                ResultatTransec = "Enregistrement PRATICIEN non valide (Champ noidentnat invalide), télétransmission IMPOSSIBLE : contactez le support technique TransCAM"
                ResultatTransecInt = False
                Cursor.Current = Cursors.Default
                TransEcrireResultat()
                INTERNETTransferts = False
                rs1.Close()
                Exit Function

            End If

            Dim Welcome As String = ""
            Dim Pop3Id As String = ""

            ' Fills Welcome with the ini section name and Pop3Id with the ini file to read, based
            ' on this practitioner's billing number and key.
            Call SMTPUtil.retrieveConnectionIniInfos(Welcome, Pop3Id, rs1.Fields("noidentfac").Value, rs1.Fields("cleidentfac").Value)

            ' Only the returned character count is used: nonzero means a Pop3Login value exists,
            ' which is what marks the practitioner as configured. Both reads write into ligne, so
            ' it holds the password afterwards.
            Dim pop3Username As Integer = GetPrivateProfileString(Welcome, "Pop3Login", "", ligne, 255, Pop3Id)
            Dim pop3Password As Integer = GetPrivateProfileString(Welcome, "Pop3Password", "", ligne, 255, Pop3Id)
            If pop3Username <> 0 Then
                bLoginTraite = True
                '--
                '-- initialisation de Internet
                '-------------------------------------------
                If Not bMessage Then
                    bMessage = True
                    ' With options/logfenetre at 0 a waiting message is shown and DoEvents lets
                    ' the window repaint before the blocking network call; the same pattern
                    ' repeats before each later step.
                    If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 0 Then
                        Log("TransCAM .... Transferts Internet Initialisation ....")

                        interface_librairie.afficherMessageAttente("Transferts Internet Initialisation")

                        System.Windows.Forms.Application.DoEvents()
                        Cursor.Current = Cursors.WaitCursor
                    End If

                    ' With newPop = 1, iresult = 0 equals False, so the success branch below is
                    ' taken without any library call.
                    If (Integer_TCEnewPop = 1) Then
                        ' Do Nothing
                        iresult = 0
                    Else
                        iresult = FISISV_INTERNETinit()
                    End If

                    ' Three outcomes: -1 means no session could be opened, 0 (False) is success,
                    ' and any other value is reported with its code. Both failure branches close
                    ' rs1 and return False.
                    If iresult = -1 Then
                        If bJeCause Then
                            Cursor.Current = Cursors.Default
                            MsgBox("Impossible d'ouvrir une session internet. Vérifiez votre configuration.", MsgBoxStyle.Exclamation, "TransCAM")
                            Log("Impossible d'ouvrir une session internet. Vérifiez votre configuration.")
                        End If
                        ResultatTransec = "Impossible d'ouvrir une session internet. Vérifiez votre configuration."
                        ResultatTransecInt = False
                        Cursor.Current = Cursors.Default
                        TransEcrireResultat()
                        INTERNETTransferts = False
                        rs1.Close()
                        Exit Function
                    ElseIf iresult = False Then
                    Else
                        ResultatTransec = "Erreur rencontrée dans INTERNET_init : " & iresult
                        Log("Erreur rencontrée dans INTERNET_init : " & iresult)
                        ResultatTransecInt = False
                        Cursor.Current = Cursors.Default
                        TransEcrireResultat()
                        INTERNETTransferts = False
                        rs1.Close()
                        Exit Function
                    End If

                End If

                If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 0 Then
                    Log("TransCAM .... Transferts Internet login pop ....")
                    interface_librairie.afficherMessageAttente("Transferts Internet login pop")
                    System.Windows.Forms.Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                End If

                ' Logs in to POP through the library using the ini section name; with newPop = 1
                ' the login happens later inside INTERNETrecevoir.
                If (Integer_TCEnewPop = 1) Then
                    ' Do Nothing
                    iresult = 0
                Else

                    iresult = FISISV_INTERNETloginPOP(Welcome)
                End If

                ' 0 is success; any other code closes the library session and ends the whole run,
                ' so later practitioners are not processed.
                If iresult = 0 Then

                Else
                    If (Integer_TCEnewPop = 1) Then
                        ' Do Nothing
                        iresult = 0
                    Else
                        iresult = FISISV_INTERNETclose()
                    End If

                    ResultatTransec = "Erreur de connexion POP, login=" & Welcome
                    ResultatTransecInt = False
                    Cursor.Current = Cursors.Default
                    TransEcrireResultat()
                    Log("Erreur de connexion POP, login=" & Welcome)
                    INTERNETTransferts = False
                    rs1.Close()
                    Exit Function
                End If

                If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 0 Then
                    interface_librairie.afficherMessageAttente("Transferts Internet Réception des fichiers : no de cps = " & idps)
                    System.Windows.Forms.Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                End If

                Log("Réception des fichiers : no de cps = " & idps)

                ' On a successful receive the POP session is logged out first; the downloaded
                ' messages are then processed, and only after that are the pending files sent.
                If INTERNETrecevoir(idps, True) Then

                    If (Integer_TCEnewPop = 1) Then
                        ' Do Nothing
                        iresult = 0
                    Else
                        iresult = FISISV_INTERNETlogoutPOP()
                    End If

                    If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 0 Then
                        interface_librairie.afficherMessageAttente("Traitement des ARL et RSP : no de cps = " & idps)
                        System.Windows.Forms.Application.DoEvents()
                        Cursor.Current = Cursors.WaitCursor
                    End If

                    '-
                    '- teste s'il y a des ARL ou des RSP ?
                    '-------------------------------------------------------
                    Log("Traitement des ARL et RSP : no de cps = " & idps)
                    ' ARL/RSP from the inbox mailbox are handled before the ANR and service
                    ' messages from the error mailbox.
                    TransTraiterTousARLetRSP_BALin(True)

                    '-
                    '- teste s'il y a des ANR?
                    '-------------------------------------------------------
                    Log("Traitement des messages de service et des ANR : no de cps = " & idps)
                    TransTraiterTousANRetService_BALerr(True)

                    ' The SMTP client is initialised here, before INTERNETEnvoyerFichiers sends
                    ' anything for this practitioner.
                    SMTPUtil.initialiserClientSMTPDeFISISV32_Ini()
                    '-
                    '- Envoyer les fichiers
                    '-------------------------------------------------------
                    If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 0 Then
                        interface_librairie.afficherMessageAttente("Envoi des fichiers : no de cps = " & idps)
                        System.Windows.Forms.Application.DoEvents()
                        Cursor.Current = Cursors.WaitCursor
                    End If

                    Log("Envoi des fichiers : no de cps = " & idps)

                    ' Lots sent without an ARL are handled only once every file for this
                    ' practitioner has been sent; a failed send skips this step and ends the run.
                    If INTERNETEnvoyerFichiers(idps, True) Then
                        Log("Traitement des lots sans ARL " & idps)
                        ' Traitement des lots envoyés mais sans message ARL dans l'envoi suivant
                        iresult = TransTraiterLotsPraticienSansARL(idps)
                    Else
                        ResultatTransec = "Erreur d'envoi des fichiers : no de cps = " & idps
                        ResultatTransecInt = False
                        Cursor.Current = Cursors.Default
                        TransEcrireResultat()
                        Log("Erreur d'envoi des fichiers : no de cps = " & idps)
                        INTERNETTransferts = False
                        ' With utiliserCDO = 1 CDOinternetlogoutsmtp is called, and in this module
                        ' it returns False without doing anything.
                        If GetPrivateProfileint("options", "utiliserCDO", 0, tcecini) = 1 Then
                            iresult = CDOinternetlogoutsmtp()
                        Else
                        End If
                        rs1.Close()
                        Exit Function
                    End If
                Else
                    ' INTERNETrecevoir has already written its own failure; this overwrites it
                    ' with a message that names the practitioner, then logs out and closes before
                    ' ending the run.
                    ResultatTransec = "Erreur de réception des fichiers : no de cps = " & idps
                    ResultatTransecInt = False
                    Cursor.Current = Cursors.Default
                    TransEcrireResultat()
                    Log("Erreur de réception des fichiers : no de cps = " & idps)
                    INTERNETTransferts = False

                    If (Integer_TCEnewPop = 1) Then
                        ' Do Nothing
                        iresult = 0
                    Else
                        iresult = FISISV_INTERNETlogoutPOP()
                    End If

                    If (Integer_TCEnewPop = 1) Then
                        ' Do Nothing
                        iresult = 0
                    Else
                        If bLoginTraite Then iresult = FISISV_INTERNETclose()
                    End If

                    rs1.Close()
                    Exit Function
                End If

                ' Normal end for one practitioner: CDO logout if configured, the update check,
                ' then the library session is closed before moving on to the next row.
                If GetPrivateProfileint("options", "utiliserCDO", 0, tcecini) = 1 Then
                    iresult = CDOinternetlogoutsmtp
                Else
                End If

                Log("Voir fichiers à mettre à jour " & idps)
                Call transvoirfichiersamettreajour()

                If (Integer_TCEnewPop = 1) Then
                    ' Do Nothing
                    iresult = 0
                Else
                    If bLoginTraite Then iresult = FISISV_INTERNETclose()
                End If
            End If

            rs1.MoveNext()
        Loop

        ' Final disconnect after all rows; the library close runs only if initialisation happened.
        Log("Déconnection Internet " & idps)
        ' deconnection Internet
        If (Integer_TCEnewPop = 1) Then
            ' Do Nothing
            iresult = 0
        Else
            If bMessage Then iresult = FISISV_INTERNETclose()
        End If

        rs1.Close()
        rs1 = Nothing
        Cursor.Current = Cursors.Default
        ' Only when the caller asked for messages and no practitioner had a Pop3Login entry does
        ' the user learn that nothing was transferred.
        If bJeCause Then
            If Not bLoginTraite Then
                MsgBox("L'accès à internet n'a pas été paramétré correctement. Les transferts n'ont pas été effectués.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "TransCAM")
            End If
        End If

        If result Then
            INTERNETTransferts = -1
        Else
            INTERNETTransferts = 0
        End If

        Exit Function

erreur:
        INTERNETTransferts = False
    End Function

    ''' <summary>
    ''' Downloads messages into the practitioner's inbox and error directories and returns True, or
    ''' False after writing a failure result. nocps selects the mailbox root and, outside
    ''' replacement mode, the subject filter.
    ''' </summary>
    Function INTERNETrecevoir(ByRef nocps As String, ByRef bJeCause As Short) As Short
        Dim ligne As String, balpath As String, balerrpath As String, result As Integer
        Dim balroot As String, balpathcps, balerrpathcps As String, nomcps As String
        Dim Integer_TCEnewPop As Integer

        ligne = VB.Space(255)
        Cursor.Current = Cursors.WaitCursor

        ' The return value is the number of characters copied, so Left trims the buffer to the
        ' value; a missing key falls back to In\ (inbox) and Err\ (error box).
        result = GetPrivateProfileString("inbox", "balinpath", "In\", ligne, 255, tcecini)
        balpath = Trim(Left(ligne, result))
        ' Each path part is given a trailing backslash so that plain concatenation below gives
        ' valid paths.
        If Right(balpath, 1) <> "\" Then
            balpath = balpath & "\"
        End If
        result = GetPrivateProfileString("RSS", "balerrpath", "Err\", ligne, 255, tcecini)
        balerrpath = Trim(Left(ligne, result))
        If Right(balerrpath, 1) <> "\" Then
            balerrpath = balerrpath & "\"
        End If
        ' The general mailbox base; its default is a fixed directory on the C: drive.
        result = GetPrivateProfileString("general", "balpath", "C:\TransCAM\BAL\", ligne, 255, tcecini)
        balpathcps = Trim(Left(ligne, result))
        If Right(balpathcps, 1) <> "\" Then
            balpathcps = balpathcps & "\"
        End If
        ' The per-practitioner root directory sits between the base and the In\ or Err\
        ' subdirectory.
        balroot = TransGetRacineBAL(nocps, 1)
        If Right(balroot, 1) <> "\" Then
            balroot = balroot & "\"
        End If
        '-
        '- Assure la réception des fichiers par Internet ARL et RSP
        '-         pour tous les praticiens
        '---------------------------------------------------------------
        balerrpathcps = balpathcps
        ' balerrpathcps was copied from the base beforehand, so both paths share it: base + root +
        ' In\ for the inbox and base + root + Err\ for errors.
        balpathcps = balpathcps & balroot & balpath
        balerrpathcps = balerrpathcps & balroot & balerrpath


        ' In replacement mode the replaced practitioner's identifier plus key is used instead of
        ' nocps to pick the messages to fetch.
        If structures_publiques_cps.moderemplacement = 1 Then
            nomcps = structures_publiques_cps.identremplace & structures_publiques_cps.cleidentremplace
            Log("Réception des fichier du PS : " & nomcps & " (Mode remplacement)")
        Else
            nomcps = nocps
            Log("Réception des fichier du PS : " & nomcps & " BAL : " & balpathcps & " BALERR : " & balerrpathcps)
        End If


        ' Read again here because this function works out its own path without the caller's copy.
        Integer_TCEnewPop = GetPrivateProfileint("general", "newPop", 1, tcecini)

        If (Integer_TCEnewPop = 1) Then
            Dim clientPop As PopInterface = Nothing

            Try
                Dim configGeneralSection As String = ""
                Dim configConnectionSection As String = ""

                ' The connection settings come from the current card's billing identifiers
                ' (situcps(situec)), not from nocps.
                Call SMTPUtil.retrieveConnectionIniInfos(configGeneralSection, configConnectionSection, situcps(situec).Fields(CPS_IDENT_FACTURATION), situcps(situec).Fields(CPS_CLE_IDENT_FACTURATION))

                clientPop = New PopInterface()
                ' Diagnostic mode is turned off before initialisation.
                clientPop.modeDiagnostic = False

                Dim hostname As String = ""
                Dim port As Integer = 110
                Dim useSsl As Integer = 0

                Dim pop3Username As String = ""
                Dim pop3Password As String = ""
                ' Each string read follows the same two steps: the variable first receives the
                ' character count, then Left(ligne, count) replaces it with the text.
                hostname = GetPrivateProfileString(configGeneralSection, "Pop3Server", "", ligne, 255, configConnectionSection)
                hostname = VB.Left(ligne, hostname)
                ' Defaults when keys are missing: port 110, no SSL, empty server, login and
                ' password.
                port = GetPrivateProfileint(configGeneralSection, "Pop3ServerPort", 110, configConnectionSection)
                useSsl = GetPrivateProfileint(configGeneralSection, "PopUseSSL", 0, configConnectionSection)
                pop3Username = GetPrivateProfileString(configGeneralSection, "Pop3Login", "", ligne, 255, configConnectionSection)
                pop3Username = VB.Left(ligne, pop3Username)
                pop3Password = GetPrivateProfileString(configGeneralSection, "Pop3Password", "", ligne, 255, configConnectionSection)
                pop3Password = VB.Left(ligne, pop3Password)

                ' ForcerValidationCertificats = 1 gives True; this flag reaches only the POP
                ' initialisation, not the IMAP one.
                Dim certificateIrrelevant As Boolean = IIf(GetPrivateProfileint(configGeneralSection, "ForcerValidationCertificats", 0, configConnectionSection) = 1, True, False)

                Dim popUseImap As Integer = GetPrivateProfileint(configGeneralSection, "useIMAP", 0, configConnectionSection)

                ' A missing key falls back to the Auto authentication method of the POP library
                ' enum.
                Dim popAuthenticationMethod As Integer = GetPrivateProfileint(configGeneralSection, "PopAuthenticationMethod", OpenPop.Pop3.AuthenticationMethod.Auto, configConnectionSection)
                ' useIMAP = 0 selects POP; any other value selects IMAP with the same host, port,
                ' SSL flag and credentials.
                If (popUseImap = 0) Then
                    Log("initialiserClientPOP ini = " & configConnectionSection & " popUseImap = " & popUseImap)
                    clientPop.initialiserClientPOP(hostname, port, truesiun(useSsl), pop3Username, pop3Password, popAuthenticationMethod, certificateIrrelevant)
                Else
                    Log("initialiserClientIMAP ini = " & configConnectionSection & " popUseImap = " & popUseImap)
                    clientPop.initialiserClientIMAP(hostname, port, truesiun(useSsl), pop3Username, pop3Password, popAuthenticationMethod)
                End If

                ' The subject filter is "SV/00000" followed by the identifier chosen above.
                ' Failure on this path is signalled by an exception; the return value kept in
                ' result does not decide the outcome.
                result = clientPop.pop_recevoir(balpathcps, balerrpathcps, "SV/00000" & nomcps)

                clientPop.disposeClient()
            Catch ex As Exception
                ' The inner exception message is added when there is one, and the same text is
                ' logged and shown in a message box whatever the caller's bJeCause.
                Dim logText As String
                If ex.InnerException Is Nothing Then
                    logText = "exception dans la reception : " & ex.Message & " " & ex.StackTrace
                Else
                    logText = "exception dans la reception : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
                End If
                Log(logText)
                ' clientPop can still be Nothing if the exception came before New PopInterface.
                If clientPop IsNot Nothing Then clientPop.disposeClient()
                MessageBox.Show(logText)

                ResultatTransec = "Erreur de récupération des ARL et RSP"
                ResultatTransecInt = False
                Cursor.Current = Cursors.Default
                TransEcrireResultat()
                INTERNETrecevoir = False
                Exit Function
            End Try
        Else
            Try
                ' Library path: 0 (False) and -1 are both accepted; any other code, such as 3,
                ' logs out, closes the session and fails.
                result = FISISV_INTERNETreceive(balpathcps, balerrpathcps, "SV/00000" & nomcps)
                If result <> False Then
                    If result = -1 Then
                    Else
                        result = FISISV_INTERNETlogoutPOP()
                        result = FISISV_INTERNETclose()

                        ResultatTransec = "Erreur de récupération des ARL et RSP"
                        ResultatTransecInt = False
                        Cursor.Current = Cursors.Default
                        TransEcrireResultat()
                        Log("Erreur de récupération des ARL et RSP")
                        INTERNETrecevoir = False
                        Exit Function
                    End If
                End If
            Catch ex As Exception
                ' An exception gets the same cleanup, and the log includes the last return code.
                Log("Erreur de récupération des ARL et RSP " & ex.Message & vbCrLf & "Retour : " & result)
                result = FISISV_INTERNETlogoutPOP()
                result = FISISV_INTERNETclose()
                ResultatTransec = "Erreur de récupération des ARL et RSP"
                ResultatTransecInt = False
                Cursor.Current = Cursors.Default
                TransEcrireResultat()
                INTERNETrecevoir = False
                Exit Function
            End Try
        End If

        ' Success writes its own result, which later steps of INTERNETTransferts may overwrite.
        Cursor.Current = Cursors.Default
        ResultatTransec = "Transmission effectuée correctement"
        ResultatTransecInt = True
        TransEcrireResultat()
        INTERNETrecevoir = True

        Exit Function

    End Function

    'ajout du type de compression a chaque contentDesc_1_40
    Public Function getContentDesc_1_40_11(ByVal contentDesc As String) As String
        ' With no compression suffix the text gets "/K"; otherwise the suffix and then "K" are
        ' added with no separator, so "FSE/B2" with a suffix "/X" becomes "FSE/B2/XK".
        If suffixe_compression = "" Then
            Return contentDesc & "/K"
        Else
            Return contentDesc & suffixe_compression & "K"
        End If
    End Function

    ''' <summary>
    ''' Sends every ENVOI_LOT file in state 5 for this emitter, one message per distinct mailbox and
    ''' file pair, then marks all lots in that file as sent. It returns False at the first failure;
    ''' lots of files already sent stay marked, and the failing file's lots keep state 5.
    ''' </summary>
    Function INTERNETEnvoyerFichiers(ByRef nocps As String, ByRef bJeCause As Short) As Short
        ' rs1 holds the list of files to send; rs2 holds every lot that is packed into the current
        ' file.
        Dim returnCode As Integer, rs2, rs1 As DAO.Recordset
        Dim vvSQL As String, SujetCalculer As String
        Dim prefixe As String, lot As Integer, longueur As Integer
        Dim fichier As String
        Dim adresse As String
        Dim idps2 As String
        Dim ligne As String
        Cursor.Current = Cursors.WaitCursor
        Dim nomTransLib As String = ""
        Dim adresseTransLib As String = ""
        ' These hold the mailbox and file of the group being sent; they start empty so the first
        ' row always opens a group.
        Dim encours_bal_env As String = ""
        Dim encours_fichier_unique As String = ""

        ' In replacement mode the replaced practitioner's identifier is the emitter searched for,
        ' not nocps.
        If structures_publiques_cps.moderemplacement = 1 Then
            idps2 = structures_publiques_cps.identremplace & structures_publiques_cps.cleidentremplace
        Else
            idps2 = nocps
        End If

        '- cherche ceux à envoyer ******************************************************************
        Try
            ' Single quotes are doubled so that identifiers containing a quote keep the SQL
            ' literal intact.
            vvSQL = "SELECT DISTINCT ENVOI_LOT.ENV_NO_EMETTEUR, ENVOI_LOT.ENV_TYPE_FLUX, ENVOI_LOT.ENV_DRE_ADRESSE," +
        "ENVOI_LOT.ENV_DRE_DOMAINE,ENVOI_LOT.ENV_TYPE_FACTURE, ENVOI_LOT.ENV_TYPE_EMETTEUR, ENVOI_LOT.ENV_ARL_EMETTEUR," +
        " ENVOI_LOT.ENV_NOM_PRAT, ENVOI_LOT.ENV_REGROUP_FIC, ENVOI_LOT.ENV_BAL, ENVOI_LOT.ENV_FICHIER" +
        " From ENVOI_LOT Where (((ENVOI_LOT.ENV_NO_EMETTEUR) = '" & Replace(idps2, "'", "''") & "') And ((ENVOI_LOT.ENV_ETAT) = 5)) order by ENVOI_LOT.ENV_BAL, ENVOI_LOT.ENV_FICHIER"
            rs1 = base_envoi.OpenRecordset(vvSQL, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

            ' A DAO dynaset reports the full RecordCount only after MoveLast; the count is only
            ' logged, and MoveFirst returns to the start for the loop.
            If rs1.EOF = False Then
                rs1.MoveLast(0)
                Log("Nombre théorique de fichiers à envoyer : " & rs1.RecordCount)
                rs1.MoveFirst()
            Else

            End If
        Catch ex As Exception
            ' A failed query shows a message box whatever bJeCause says and returns False before
            ' anything is sent.
            Dim logText As String
            If ex.InnerException Is Nothing Then
                logText = "exception dans InternetEnvoyerFichiers  : " & ex.Message & " " & ex.StackTrace
            Else
                logText = "exception dans InternetEnvoyerFichiers  : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
            End If
            Log(logText)
            MsgBox(logText)
            INTERNETEnvoyerFichiers = False
            Exit Function
        End Try

        Do While Not rs1.EOF

            ' SAUVEGARDE DU NOM DU FICHIER QUE L'ON
            '   COMPARE AVEC LE NOM DU FICHIER
            '   ENCAPSULE DANS LES DIFFERENTS LOTS QUI LE
            '   POSSÈDENT ÉGALEMENT POUR GERER LE CAS OU
            '   UN LOT TRAITÉ + UN LOT RESTANT ENCAPSULE
            '   DANS UN FICHIER REGROUPANT PLUSIEURS LOTS
            '**************************************************
            If rs1.Fields("ENV_BAL").Value <> encours_bal_env Or rs1.Fields("ENV_FICHIER").Value <> encours_fichier_unique Then

                ' Rows are ordered by mailbox then file, so every row for the same file comes in a
                ' single block and only its first row triggers a send. DISTINCT can still return
                ' several rows for one file when other selected columns differ.
                encours_bal_env = rs1.Fields("ENV_BAL").Value
                encours_fichier_unique = rs1.Fields("ENV_FICHIER").Value

                Log("envoi du fichier " & encours_fichier_unique & " de la bal " & encours_bal_env)

                ' A null or 1 invoice type takes the FSE route, whose address is derived from two
                ' fixed fields of ENV_REGROUP_FIC; every other type sends to the address stored in
                ' the row.
                If IsDBNull(rs1.Fields("ENV_TYPE_FACTURE").Value) OrElse rs1.Fields("ENV_TYPE_FACTURE").Value = 1 Then

                    Dim deptsante As String
                    Dim bureau As String

                    ' Mid is 1-based: characters 17 to 18 and 21 to 23 of ENV_REGROUP_FIC are
                    ' passed to TransRecupAdressDest.
                    deptsante = Mid(rs1.Fields("ENV_REGROUP_FIC").Value, 17, 2)
                    bureau = Mid(rs1.Fields("ENV_REGROUP_FIC").Value, 21, 3)
                    adresse = TransRecupAdressDest(deptsante, bureau)
                    nomTransLib = "FSE"
                    adresseTransLib = "B2"
                Else
                    adresse = rs1.Fields("ENV_DRE_ADRESSE").Value & "@" & rs1.Fields("ENV_DRE_DOMAINE").Value
                    nomTransLib = "DRE"
                    adresseTransLib = "DR"
                End If

                ' When the RSStest global is set, the address's characters 3 to 5 equal "349" and
                ' RSS/fsereelle is nonzero, the content type carries no TEST or DEMO marker.
                Dim boolMemeRSSTest = (RSStest And (Mid(adresse, 3, 3) = "349"))
                If boolMemeRSSTest And (GetPrivateProfileint("RSS", "fsereelle", 0, tcecini) <> 0) Then
                    fichier = nomTransLib & "/" + adresseTransLib
                Else
                    ' Otherwise character 24 of ENV_REGROUP_FIC decides: T gives TEST and D gives
                    ' DEMO in either case; any other character lets ENV_TYPE_FLUX choose the same
                    ' way. For example, an FSE row with "t" at position 24 gives "FSETEST/B2".
                    Select Case UCase(Mid(rs1.Fields("ENV_REGROUP_FIC").Value, 24, 1))
                        Case "T"
                            fichier = nomTransLib & "TEST" & "/" & adresseTransLib
                        Case "D"
                            fichier = nomTransLib & "DEMO" & "/" & adresseTransLib
                        Case Else
                            If interface_entree_generale_librairie.NullDonneVide(rs1.Fields("ENV_TYPE_FLUX")) = "D" Then
                                fichier = nomTransLib & "DEMO" & "/" + adresseTransLib
                            ElseIf interface_entree_generale_librairie.NullDonneVide(rs1.Fields("ENV_TYPE_FLUX")) = "T" Then
                                fichier = nomTransLib & "TEST" & "/" + adresseTransLib
                            Else
                                fichier = nomTransLib & "/" + adresseTransLib
                            End If
                    End Select
                End If

                '
                ' Numéro TRANSMISSION
                '
                vvSQL = "SELECT ENVOI_LOT.ENV_CODE, ENVOI_LOT.ENV_PREFIXE_SUJET, ENVOI_LOT.NB_TRANS, " +
        "ENVOI_LOT.ENV_BAL, ENVOI_LOT.ENV_FICHIER, ENVOI_LOT.ENV_NBRE_FSE, ENVOI_LOT.ENV_ETAT, " +
        "ENVOI_LOT.ENV_DATE_ENVOI, ENVOI_LOT.ENV_RSS_SUJET, ENVOI_LOT.ENV_RSS_DEST From ENVOI_LOT WHERE (((ENVOI_LOT.ENV_BAL)='" _
        & Replace(rs1.Fields("ENV_BAL").Value, "'", "''") _
                & "') AND ((ENVOI_LOT.ENV_FICHIER)='" & Replace(rs1.Fields("ENV_FICHIER").Value, "'", "''") & "'))"
                ' Every lot stored in this file is loaded so that counts are totalled now and all
                ' of them can be marked later.
                rs2 = base_envoi.OpenRecordset(vvSQL, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

                longueur = 0
                lot = 0
                prefixe = ""
                ' The first row supplies the lot number and subject prefix, and ENV_NBRE_FSE is
                ' summed over all rows. For example, two lots of 12 and 8 give a count of 20.
                Do While Not rs2.EOF
                    ' num du prochain lot
                    If lot = 0 Then
                        ' Only the last five digits of ENV_CODE are kept, so 1234567 gives 34567;
                        ' a result of 0 lets the next row supply the number and prefix instead.
                        lot = rs2.Fields("ENV_CODE").Value Mod 100000
                        prefixe = interface_entree_generale_librairie.NullDonneVide(rs2.Fields("ENV_PREFIXE_SUJET"))
                    End If
                    longueur = longueur + rs2.Fields("ENV_NBRE_FSE").Value

                    rs2.MoveNext()
                Loop

                ' A check for encoursagrement: it compares the prefix's last six characters with
                ' the six characters after "SV" in the constant and warns when they differ.
                If encoursagrement Then
                    '   encours de developpement on en dans une zone grise d'attente de definition de sujet par le greffage, donc on genere'
                    '   sous SV et sous SV121300(XX), on veux connaitre donc l'etat du sujet DR car les emails dans accreditation_beta se sont aretes;
                    '   on dois le savoir car notre developpement a etait attaque sous "DR" jusqu'au 21/12/00 et maintenant il est attaque sous "SV121300/XX"
                    '   le prochain RDV est prevue en janvier, sans nouvelles; le bilan de la premiere emission laisse sous entendre que le sujet envoye est le bon
                    '   mais explication contraire nous sont aprorte par nore lecteur et nous fot pense au pire, auusi on affiche un message'
                    If Right$(prefixe, 6) <> Right$(Left$("SV140800/", 8), 6) Then
                        MsgBox("Attention : changement du sujet des messages, vérifier FISISV32.dll" & vbCrLf & "Sujet fourni par les SSV : " & Right$(prefixe, 6) & vbCrLf & "Sujet défini dans FISISV32.DLL : " & Right$(Left$("SV140800/", 8), 6))
                    End If
                End If

                ' Format du sujet
                If structures_publiques_cps.moderemplacement = 1 Then
                    ' In replacement mode the subject carries "00000" plus the replaced
                    ' practitioner's identifier and key; otherwise it carries the row's
                    ' ENV_ARL_EMETTEUR.
                    idps2 = "00000" & structures_publiques_cps.identremplace & structures_publiques_cps.cleidentremplace
                Else
                    idps2 = rs1.Fields("ENV_ARL_EMETTEUR").Value
                End If
                ' The subject is prefix/identifier/timestamp+lot/count, with the time to the
                ' second, then the lot and the count each padded to five digits, so lot 42 with 20
                ' FSE ends "...00042/00020". When no prefix is stored, a default is chosen from
                ' the invoice type: null, 1, or any other value.
                If Len(prefixe) = 0 Then
                    If IsDBNull(rs1.Fields("ENV_TYPE_FACTURE").Value) Then
                        SujetCalculer = "SV131000/" & idps2 & "/" + Today.ToString("yyyyMMdd") + TimeOfDay.ToString("HHmmss") & lot.ToString("00000") & "/" & longueur.ToString("00000")
                    ElseIf rs1.Fields("ENV_TYPE_FACTURE").Value = 1 Then
                        SujetCalculer = "SV140800/" & idps2 & "/" + Today.ToString("yyyyMMdd") + TimeOfDay.ToString("HHmmss") & lot.ToString("00000") & "/" & longueur.ToString("00000")
                    Else
                        ' The default for other types is "DR" followed by the last seven
                        ' characters of the constant.
                        SujetCalculer = "DR" & Right$("SV140800/", 7) & idps2 & "/" + Today.ToString("yyyyMMdd") + TimeOfDay.ToString("HHmmss") & lot.ToString("00000") & "/" & longueur.ToString("00000")
                    End If
                Else
                    SujetCalculer = prefixe & "/" & idps2 & "/" + Today.ToString("yyyyMMdd") + TimeOfDay.ToString("HHmmss") & lot.ToString("00000") & "/" & longueur.ToString("00000")
                End If

                Dim welcomeIni = ""
                Dim serverIni = ""
                ' Connection settings again come from the current card (situcps(situec)), not from
                ' the row's emitter.
                Call SMTPUtil.retrieveConnectionIniInfos(welcomeIni, serverIni, situcps(situec).Fields(CPS_IDENT_FACTURATION), situcps(situec).Fields(CPS_CLE_IDENT_FACTURATION))

                ligne = VB.Space(255)
                ' useOct = 1 replaces the computed address with octAdresseDeDestination from the
                ' connection ini, and no forcing prompt is shown.
                Dim octenabled = GetPrivateProfileint(welcomeIni, "useOct", 0, serverIni)
                Dim octAdresseLib As String
                Dim octAdresse As String
                Dim cchretour As Integer
                If octenabled = 1 Then
                    octAdresseLib = "octAdresseDeDestination"
                    octAdresse = ""
                    cchretour = GetPrivateProfileString(welcomeIni, octAdresseLib, octAdresse, ligne, 255, _
                                                        serverIni)
                    adresse = VB.Left(ligne, cchretour)
                Else
                    ' With FORCAGE_DEBUG/destinataire set or encoursagrement = 1, the address is
                    ' replaced according to which marker appears in ENV_REGROUP_FIC. Several
                    ' replacements begin with a space, which Trim removes when the message is
                    ' built.
                    If GetPrivateProfileint("FORCAGE_DEBUG", "destinataire", 0, tcecini) <> 0 Or encoursagrement = 1 Then
                        If InStr(rs1.Fields("ENV_REGROUP_FIC").Value, "DRE.RSS.FR") <> 0 Or encoursagrement = 1 Then
                            If InStr(rs1.Fields("ENV_REGROUP_FIC").Value, "OCDRE.RSS.FR") <> 0 Then
                                adresse = "DRE.9999999999.001.9@cnda.rss.fr"
                            Else
                                If InStr(rs1.Fields("ENV_REGROUP_FIC").Value, "NRDRE.RSS.FR") <> 0 Then
                                    adresse = " DRE.NR.001.9@cnda.rss.fr"
                                ElseIf InStr(rs1.Fields("ENV_REGROUP_FIC").Value, "RESMUT.TM.FR") <> 0 Then
                                    adresse = " DRE.NR.001.9@cnda.rss.fr"
                                ElseIf InStr(rs1.Fields("ENV_REGROUP_FIC").Value, "IPDRE.RSS.FR") <> 0 Then
                                    adresse = " DRE.IP.001.9@cnda.rss.fr"
                                ElseIf InStr(rs1.Fields("ENV_REGROUP_FIC").Value, "SADRE.RSS.FR") <> 0 Then
                                    adresse = " DRE.SA.001.9@cnda.rss.fr"
                                ElseIf InStr(rs1.Fields("ENV_REGROUP_FIC").Value, "SPDRE.RSS.FR") <> 0 Then
                                    adresse = " DRE.SP.001.9@cnda.rss.fr"
                                ElseIf InStr(rs1.Fields("ENV_REGROUP_FIC").Value, "MADRE.RSS.FR") <> 0 Then
                                    adresse = " DRE.MA.001.9@cnda.rss.fr"
                                End If
                            End If
                            ' For rows that isDRE does not classify as DRE, the address is rebuilt
                            ' from the first two characters of the current address.
                            If Not (isDRE(rs1)) Then
                                Dim preAdresse = VB.Left(adresse, 2)
                                adresse = preAdresse & "349@349." & preAdresse & ".rss.fr"
                            End If
                        End If

                        If GetPrivateProfileint("FORCAGE_DEBUG", "destinataire", 0, tcecini) <> 0 Then
                            ' The prompt shows the computed address as its default; cancelling
                            ' returns an empty string, which then becomes the destination.
                            adresse = InputBox("FORCAGE : entrez le destinataire" & vbCrLf & "[Défaut : " & adresse & "]", "FORCAGE", adresse)
                        End If
                    End If

                    ' Content-type forcing is offered only when the OCT route is off.
                    If GetPrivateProfileint("FORCAGE_DEBUG", "typeflux", 0, tcecini) <> 0 Then

                        ' Demande du type de flux
                        fichier = InputBox("FORCAGE : entrez le type de flux" & vbCrLf &
                                    "[Défaut : " & fichier & "]", "FORCAGE", fichier)
                    End If
                End If

                If octenabled = 1 Then
                    ' The file path is the mailbox column followed directly by the file name
                    ' column, with no separator added.
                    Dim fichierLocal As String = rs1.Fields("ENV_BAL").Value & rs1.Fields("ENV_FICHIER").Value
                    Dim streamSmtpPiece = IO.File.Open(fichierLocal, IO.FileMode.Open)

                    Dim certificatLibelle As String = "octCertificat"
                    Dim certificatDefault As String = ""
                    Dim cchretour2 As Integer
                    cchretour2 = GetPrivateProfileString(welcomeIni, certificatLibelle, certificatDefault, ligne, 255, _
                                                        serverIni)
                    Dim certificat = VB.Left(ligne, cchretour2)

                    ' With encoursagrement = 1 the ini certificate name is replaced by the one
                    ' chosen from the invoice type.
                    If (encoursagrement = 1) Then
                        Dim certificatPEM_local As Boolean = False
                        certificat = SMTPUtil.getCertificate_1_40_11(fonctionsCommunes.videsinull(rs1.Fields("ENV_TYPE_FACTURE")), certificatPEM_local)
                    End If

                    Dim fichierContentDescription = fichier
                    ' In single-file mode the content description becomes "FACTURE/SV", and the
                    ' compression suffix is then added in the same way as in
                    ' getContentDesc_1_40_11.
                    If (ssvfse.utiliserFichierUnique()) Then
                        fichierContentDescription = "FACTURE/SV"
                    End If

                    If (suffixe_compression = "") Then
                        fichierContentDescription = fichierContentDescription & "/K"
                    Else
                        fichierContentDescription = fichierContentDescription & suffixe_compression & "K"
                    End If

                    ' A CPS number starting with "99" sets the carte_de_test global; nothing here
                    ' ever sets it back to False.
                    If Not (bloc1cps.Fields Is Nothing) Then
                        If (bloc1cps.Fields.Count() >= 2) Then
                            If (VB.Left(bloc1cps.Fields(CPS_NUMERO_IDENT), 2) = "99") Then
                                carte_de_test = True
                            End If
                        End If
                    End If
                    Dim appelSmtp As SMTPUtil.appelSmtpStructure = New SMTPUtil.appelSmtpStructure()
                    appelSmtp.adresseDestinataire = Trim(adresse)
                    appelSmtp.sujetMessage = SujetCalculer
                    appelSmtp.typeFichier = fichierContentDescription
                    appelSmtp.piecesJointes = New List(Of accesMSSante.pieceJointe)
                    Dim pieceUnique As accesMSSante.pieceJointe = New accesMSSante.pieceJointe()
                    ' The OCT route sends the file as FISIsv1.zip with certificatSesamVitale
                    ' False; the standard route below sends FISIsv1.pkcs7 with it True.
                    pieceUnique.nomPiece = "FISIsv1.zip"
                    pieceUnique.contenu = StreamUtil.getBytesFromStream(streamSmtpPiece)
                    streamSmtpPiece.Close()
                    appelSmtp.piecesJointes.Add(pieceUnique)
                    appelSmtp.nomCertificat = certificat
                    appelSmtp.certificatSesamVitale = False

                    ' On failure the library session is closed even when newPop = 1, and the
                    ' function returns before this file's lots are marked, so they keep state 5.
                    If Not (SMTPUtil.envoyerSMTP(appelSmtp, True, True)) Then
                        ResultatTransec = "Erreur rencontrée pendant l'envoi internet"
                        Log("Erreur rencontrée pendant l'envoi internet")
                        ResultatTransecInt = False
                        returnCode = FISISV_INTERNETclose()
                        Cursor.Current = Cursors.Default
                        TransEcrireResultat()
                        INTERNETEnvoyerFichiers = False
                        Exit Function
                    End If

                    streamSmtpPiece.Close()

                Else

                    ' With utiliserCDO = 1, CDOinternetsend is used; in this module it returns
                    ' False, which the check below reads as success, so the lots are then marked
                    ' as sent.
                    If GetPrivateProfileint("options", "utiliserCDO", 0, tcecini) = 1 Then
                        Log("test CDO!!")
                        returnCode = CDOinternetsend(RecupRSSid(nocps), Trim(adresse), SujetCalculer, fichier + suffixe_compression, rs1.Fields("ENV_BAL").Value & rs1.Fields("ENV_FICHIER").Value)


                        If returnCode Then
                            ResultatTransec = "Erreur rencontrée pendant l'envoi internet : " & returnCode
                            Log("Erreur rencontrée pendant l'envoi internet : " & returnCode)
                            ResultatTransecInt = False
                            returnCode = CDOinternetlogoutsmtp()
                            returnCode = FISISV_INTERNETclose()
                            Cursor.Current = Cursors.Default
                            TransEcrireResultat()
                            INTERNETEnvoyerFichiers = False
                            Exit Function
                        End If
                    Else

                        Dim fichierSmtp As String
                        ' Declared outside the Try so that the Catch can close the stream if
                        ' File.Open succeeded before the error.
                        Dim streamSmtpPiece As IO.FileStream
                        Dim fichierContentDescription = fichier
                        Dim appelSmtp As SMTPUtil.appelSmtpStructure = New SMTPUtil.appelSmtpStructure()
                        Try

                            fichierSmtp = rs1.Fields("ENV_BAL").Value & rs1.Fields("ENV_FICHIER").Value
                            streamSmtpPiece = IO.File.Open(fichierSmtp, IO.FileMode.Open)

                            If Not (bloc1cps.Fields Is Nothing) Then
                                If (bloc1cps.Fields.Count()) >= 2 Then
                                    If (VB.Left(bloc1cps.Fields(CPS_NUMERO_IDENT), 2) = "99") Then
                                        carte_de_test = True
                                    End If
                                End If
                            End If
                            Dim certificatPEM_local As Boolean = False
                            ' The certificate is chosen from the invoice type (an empty string for
                            ' null); certificatPEM_local is set by reference and passed on with
                            ' it.
                            Dim certificatSelection As String = SMTPUtil.getCertificate_1_40_11(fonctionsCommunes.videsinull(rs1.Fields("ENV_TYPE_FACTURE")), certificatPEM_local)

                            fichierContentDescription = getContentDesc_1_40_11(fichierContentDescription)

                            appelSmtp.nomCertificat = certificatSelection
                            appelSmtp.certificatPEM_local = certificatPEM_local

                            appelSmtp.adresseDestinataire = Trim(adresse)
                            appelSmtp.sujetMessage = SujetCalculer
                            appelSmtp.typeFichier = fichierContentDescription
                            appelSmtp.piecesJointes = New List(Of accesMSSante.pieceJointe)

                            Dim pieceUnique As accesMSSante.pieceJointe = New accesMSSante.pieceJointe()
                            pieceUnique.nomPiece = "FISIsv1.pkcs7"
                            pieceUnique.contenu = StreamUtil.getBytesFromStream(streamSmtpPiece)
                            streamSmtpPiece.Close()
                            appelSmtp.piecesJointes.Add(pieceUnique)
                            appelSmtp.certificatSesamVitale = True

                            If Not (SMTPUtil.envoyerSMTP(appelSmtp, True, True)) Then
                                ResultatTransec = "Erreur rencontrée pendant l'envoi internet"
                                Log("Erreur rencontrée pendant l'envoi internet")
                                ResultatTransecInt = False
                                returnCode = FISISV_INTERNETclose()
                                Cursor.Current = Cursors.Default
                                TransEcrireResultat()
                                INTERNETEnvoyerFichiers = False
                                Exit Function
                            End If

                            streamSmtpPiece.Close()

                        Catch ex As Exception
                            If streamSmtpPiece IsNot Nothing Then streamSmtpPiece.Close()
                            ResultatTransec = "Erreur rencontrée pendant l'envoi internet"
                            Log("Erreur rencontrée pendant l'envoi internet" & ex.Message)
                            ResultatTransecInt = False
                            returnCode = FISISV_INTERNETclose()
                            Cursor.Current = Cursors.Default
                            TransEcrireResultat()
                            INTERNETEnvoyerFichiers = False
                            Exit Function
                        End Try
                    End If
                End If
                ' trace de resultat
                Try
                    ' rs2 was read through to EOF while counting, so MoveFirst is needed before
                    ' the lots can be marked.
                    rs2.MoveFirst()
                    Do While Not rs2.EOF
                        rs2.Edit()
                        ' Every lot in the file gets the sent state, send time, subject and
                        ' destination, and NB_TRANS goes up by one, a null counting as 0.
                        ' trans_nblots counts lots, not messages.
                        rs2.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ENVOYE
                        trans_nblots = trans_nblots + 1
                        rs2.Fields("ENV_DATE_ENVOI").Value = Today & " " & TimeOfDay
                        rs2.Fields("ENV_RSS_SUJET").Value = SujetCalculer
                        rs2.Fields("ENV_RSS_DEST").Value = adresse
                        rs2.Fields("NB_TRANS").Value = NullDonneZero(rs2.Fields("NB_TRANS")) + 1
                        rs2.Update(1)
                        Log("Envoi " & IIf(icompression = 1, "compressé ", "") & "internet lot=" & rs2.Fields("ENV_CODE").Value & " Numéro envoi=" & rs2.Fields("NB_TRANS").Value & " Praticien=" & nocps & " from=" & GetBALSesamVitale(identtableprat) & " Message=" & SujetCalculer & " Destinataire=" & adresse & " Contenu=" & fichier & suffixe_compression)
                        rs2.MoveNext()
                    Loop

                Catch ex As Exception
                    ' If marking fails partway, lots already updated keep their new values unless
                    ' the engine rollback undoes them, and the function returns False.
                    ResultatTransec = "ERREUR programme : " & ErrorToString()
                    ResultatTransecInt = False
                    TransEcrireResultat()
                    Log("ERREUR programme : " & ex.Message)
                    Cursor.Current = Cursors.Default
                    DAODBEngine_definst.Rollback()
                    INTERNETEnvoyerFichiers = False
                    Exit Function
                End Try
                rs2.Close()
                rs2 = Nothing
            End If

            rs1.MoveNext()
        Loop

        ' Reached only when every file was sent and marked; an empty query also ends here and
        ' reports success.
        rs1.Close()
        rs1 = Nothing

        Cursor.Current = Cursors.Default
        ResultatTransec = "Transmission effectuée correctement"
        ResultatTransecInt = True
        TransEcrireResultat()
        INTERNETEnvoyerFichiers = True
        Exit Function

    End Function

    'determination du dre ou sesam vitale fse b2 et par rapport au mode test
    Public Function isDRE(ByRef rs As DAO.Recordset) As Boolean
        ' The same split as the address choice in INTERNETEnvoyerFichiers: a null or 1 invoice
        ' type is not DRE, and any other value is.
        If IsDBNull(rs.Fields("ENV_TYPE_FACTURE").Value) Then
            'recupere le dre du ps ou le dre fse ????
            isDRE = False
        ElseIf rs.Fields("ENV_TYPE_FACTURE").Value = 1 Then
            'on utilise le dre fse derriere le DRE (A voir si ce comportement, doit aussi etre present en mode normal!!!)
            isDRE = False
        Else
            isDRE = True
        End If
    End Function

    ''' <summary>
    ''' Returns False and does nothing.
    ''' </summary>
    Function CDOinternetloginsmtp(ByRef nocps As Object) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns False and does nothing; callers ignore the value.
    ''' </summary>
    Function CDOinternetlogoutsmtp() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returns False without sending, and INTERNETEnvoyerFichiers reads False as a successful send.
    ''' </summary>
    Function CDOinternetsend(ByRef repnocps As Object, ByRef dest As Object, ByRef Sujet As Object, ByRef Typeetsuffixe_compression As Object, ByRef fichier As Object) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Encodes the string in Base64 by packing each group of three character codes into a 24-bit
    ''' number and reading it as four 6-bit indices. For example, "Man" gives 77*65536 + 97*256 +
    ''' 110 = 5071214, octal 23260556, pairs 19, 22, 5 and 46, so the output is "TWFu". An empty
    ''' input returns an empty string.
    ''' </summary>
    Function Base64Encode(ByRef inData As String) As String
        'Rtn:   Base64Encode = ""
        '     Otherwise return is the encoded version of inData
        '
        '**************************************************************
        Dim outData As String = ""            'Used as the return string
        Dim Index As Integer            'Used for the FOR...NEXT Loop
        Dim OctString As String      'Holds the Oct first then Binary
        Dim Value As String          'Holds the encoded Character
        Dim InLength As Integer         'Length of the data in

        InLength = Len(inData)

        ' The last group may reach past the end; MyASC gives 0 for those missing characters, so
        ' the padding bits are zero.
        For Index = 1 To InLength Step 3
            OctString = 65536 * Asc(Mid(inData, Index, 1)) + 256 * MyASC(Mid(inData, Index + 1, 1)) + MyASC(Mid(inData, Index + 2, 1))
            OctString = Oct(OctString)
            ' The highest 24-bit value is octal 77777777, so padding to eight digits gives exactly
            ' four two-digit groups.
            OctString = New String("0", 8 - Len(OctString)) & OctString

            ' Each two-digit octal group holds 6 bits; the "&o" prefix parses it as 0 to 63, and
            ' the +1 is needed because Mid is 1-based.
            Value = Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", CInt("&o" & Mid(OctString, 1, 2)) + 1, 1) & _
                    Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", CInt("&o" & Mid(OctString, 3, 2)) + 1, 1) & _
                    Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", CInt("&o" & Mid(OctString, 5, 2)) + 1, 1) & _
                    Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", CInt("&o" & Mid(OctString, 7, 2)) + 1, 1)

            outData = outData & Value
        Next Index

        ' A final group of one input character keeps two output characters plus "==", and a group
        ' of two keeps three plus "=".
        Select Case (Len(inData) Mod 3)
            Case 1
                outData = Left$(outData, Len(outData) - 2) + "=="
            Case 2
                outData = Left$(outData, Len(outData) - 1) + "="
        End Select

        Return outData
    End Function

    ''' <summary>
    ''' Mid past the end of a string returns "", so this returns 0 there instead of letting Asc fail
    ''' on an empty string.
    ''' </summary>
    Function MyASC(ByRef OneChar As Object) As Object
        If OneChar = "" Then Return 0 Else Return VB.Asc(OneChar)
    End Function

End Module
End Namespace
