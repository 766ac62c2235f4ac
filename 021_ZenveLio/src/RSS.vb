' Exchanges files with the RSS messaging service through the FISISV_ calls, using rss.ini for each
' practitioner's connection settings. RSSTransferts walks the practitioner table and, for each
' card with a login and a password, registers the card and opens the service once per run. It then
' logs in, calls RSSrecevoir to fetch acknowledgements into the mailbox folders and
' RSSEnvoyerFichiers to send pending batches, and logs out. Every path reports through
' ResultatTransec and ResultatTransecInt followed by TransEcrireResultat, and moderemplacement
' swaps in a substitute emitter identity. Option Compare Text makes the string = and <> tests
' case-insensitive.
Option Compare Text

Imports Teleservices

Namespace ZenveLio
Module RSS

    ''' <summary>
    ''' Copies a practitioner's connection keys from the rss.ini section "0"+noidentnat into the
    ''' section "0"+noRPPS. This happens only when typident is "8", the source has a Pop3Login and
    ''' the target has none, so an existing target section is never overwritten.
    ''' </summary>
    Public Sub majspecialrss(ByRef noidentnat, ByRef noRPPS, ByRef typident)
        Dim lret As Integer
        ' LOGINout is a 255-character buffer that the API fills; lret receives the number of
        ' characters copied, so Left(LOGINout, lret) is the value read.
        Dim LOGINout As String = Space(255)
        lret = GetPrivateProfileString("0" & noidentnat, "Pop3Login", "", LOGINout, 255, "rss.ini")
        ' A zero length means the source has no login, so there is nothing to copy.
        If lret = 0 Then Exit Sub
        If Left(LOGINout, lret) = "" Then Exit Sub
        If typident = "8" Then
            'RPPS
            'on regarde si c'est déjà rempli
            lret = GetPrivateProfileString("0" & noRPPS, "Pop3Login", "", LOGINout, 255, "rss.ini")
            ' A login already present under the RPPS section ends the copy and keeps those
            ' settings untouched.
            If lret <> 0 Then Exit Sub
            'sinon on écrit
            lret = GetPrivateProfileString("0" & noidentnat, "Pop3Login", "", LOGINout, 255, "rss.ini")
            ' The source login is read again because the probe above overwrote the shared buffer.
            ' Each read/write pair below moves one key through that same buffer.
            lret = WritePrivateProfileString("0" & noRPPS, "Pop3Login", LOGINout, "rss.ini")
            'MOT DE PASSE
            lret = GetPrivateProfileString("0" & noidentnat, "Pop3Password", "", LOGINout, 255, "rss.ini")
            lret = WritePrivateProfileString("0" & noRPPS, "Pop3Password", LOGINout, "rss.ini")
            'Serveur_SMTP
            lret = GetPrivateProfileString("0" & noidentnat, "smtpserver", "", LOGINout, 255, "rss.ini")
            lret = WritePrivateProfileString("0" & noRPPS, "smtpserver", LOGINout, "rss.ini")
            'Serveur_pop3
            lret = GetPrivateProfileString("0" & noidentnat, "Pop3Server", "", LOGINout, 255, "rss.ini")
            lret = WritePrivateProfileString("0" & noRPPS, "Pop3Server", LOGINout, "rss.ini")
            'adresse email
            lret = GetPrivateProfileString("0" & noidentnat, "MailAddr", "", LOGINout, 255, "rss.ini")
            lret = WritePrivateProfileString("0" & noRPPS, "MailAddr", LOGINout, "rss.ini")
            'LocalHost
            lret = GetPrivateProfileString("0" & noidentnat, "Localhost", "", LOGINout, 255, "rss.ini")
            lret = WritePrivateProfileString("0" & noRPPS, "Localhost", LOGINout, "rss.ini")
            'pop3encpassword
            lret = GetPrivateProfileString("0" & noidentnat, "Pop3EncPassword", "", LOGINout, 255, "rss.ini")
            lret = WritePrivateProfileString("0" & noRPPS, "Pop3EncPassword", LOGINout, "rss.ini")
            'password
            lret = GetPrivateProfileString("0" & noidentnat, "Pop3Password", "", LOGINout, 255, "rss.ini")
            lret = WritePrivateProfileString("0" & noRPPS, "Pop3Password", LOGINout, "rss.ini")
            'typeps
            lret = GetPrivateProfileString("0" & noidentnat, "typeps", "", LOGINout, 255, "rss.ini")
            lret = WritePrivateProfileString("0" & noRPPS, "typeps", LOGINout, "rss.ini")
        End If
    End Sub

    '------------------------------------------------------------------------
    ' But        : Envoi de tous les fichiers de factures en attente
    ' Remarque   : rien
    ' Entrée     : rien
    ' Sortie     : 0=échec -1=succès
    '------------------------------------------------------------------------
    Public Function RSSEnvoyerFichiers(ByRef nocps As String, ByRef noadeli As String, ByRef bJeCause As Short) As Short
        Dim n As Integer
        Dim rs1 As DAO.Recordset, rs2 As DAO.Recordset
        Dim sq As String
        Dim nosuj, nodest, nomdossref As String
        Dim sujet_rss As String
        Dim nbrfactures As Integer
        Dim nbrsess As Integer
        ' nofacprec and notestprec keep the previous row's BAL and file, so rows sharing one
        ' BAL/file pair lead to a single send.
        Dim nofacprec As String = ""
        Dim notestprec As String = ""
        ' Tells the error handler whether a transaction is open and must be rolled back.
        Dim transouverte As Boolean = False
        Dim noemet As String

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        '08/03/11 TRIPLE SECURIT2
        If moderemplacement = 1 Then
            ' In replacement mode, batches are looked up under the substitute identity plus its
            ' key instead of the card number passed in.
            noemet = identremplace & cleidentremplace
        Else
            noemet = nocps
        End If
        ' Selects the batches in state 5 for this emitter, with quotes doubled. Ordering by BAL
        ' then file places rows of the same pair next to each other, which the change test below
        ' depends on.
        sq = "SELECT DISTINCT ENVOI_LOT.ENV_NO_EMETTEUR, ENVOI_LOT.ENV_TYPE_FLUX, ENVOI_LOT.ENV_DRE_ADRESSE,ENVOI_LOT.ENV_DRE_DOMAINE,ENVOI_LOT.ENV_TYPE_FACTURE, ENVOI_LOT.ENV_TYPE_EMETTEUR, ENVOI_LOT.ENV_ARL_EMETTEUR, ENVOI_LOT.ENV_NOM_PRAT, ENVOI_LOT.ENV_REGROUP_FIC, ENVOI_LOT.ENV_BAL, ENVOI_LOT.ENV_FICHIER From ENVOI_LOT Where (((ENVOI_LOT.ENV_NO_EMETTEUR) = '" & Replace(noemet, "'", "''") & "') And ((ENVOI_LOT.ENV_ETAT) = 5)) order by ENVOI_LOT.ENV_BAL, ENVOI_LOT.ENV_FICHIER"


        rs1 = base_envoi.OpenRecordset(sq, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        nomdossref = ""
        While Not rs1.EOF
            ' The test only compares against the previous row, so an unsorted result would send
            ' the same pair more than once.
            If (rs1.Fields("ENV_BAL").Value <> nofacprec) Or (rs1.Fields("ENV_FICHIER").Value <> notestprec) Then
                nofacprec = rs1.Fields("ENV_BAL").Value
                notestprec = rs1.Fields("ENV_FICHIER").Value
                'si c'est une facture fse on ne doit la distribuer qu'aux backbone de la region
                If IsDBNull(rs1.Fields("ENV_TYPE_FACTURE").Value) OrElse rs1.Fields("ENV_TYPE_FACTURE").Value = 1 Then
                    nodest = TransRecupAdressDest(Mid(rs1.Fields("ENV_REGROUP_FIC").Value, 17, 2), Mid(rs1.Fields("ENV_REGROUP_FIC").Value, 21, 3))
                    nomdossref = "FSE"
                    nosuj = "B2"
                Else
                    nodest = rs1.Fields("ENV_DRE_ADRESSE").Value & "@" & rs1.Fields("ENV_DRE_DOMAINE").Value
                    nomdossref = "DRE"
                    nosuj = "DR"
                End If
                '13/11/2012 - Envoi des FSE en prod vers le jeu de résolution (contournement sans branche, en attendant fise 2.1)
                If RSStest And Mid(nodest, 3, 3) = "349" And declare32.GetPrivateProfileint("RSS", "fsereelle", 0, structures_publiques_generales.tcecini) <> 0 Then
                    nomdossref = nomdossref & "/" & nosuj
                Else
                    ' Character 24 of ENV_REGROUP_FIC picks the environment first, then
                    ' ENV_TYPE_FLUX. This gives for example "FSETEST/B2", "DREDEMO/DR" or
                    ' "FSE/B2".
                    Select Case UCase(Mid(rs1.Fields("ENV_REGROUP_FIC").Value, 24, 1))
                        Case "T"
                            nomdossref = nomdossref & "TEST/" & nosuj
                        Case "D"
                            nomdossref = nomdossref & "DEMO/" & nosuj
                        Case Else
                            If NullDonneVide(rs1.Fields("ENV_TYPE_FLUX")) = "D" Then
                                nomdossref = nomdossref & "DEMO/" & nosuj
                            Else
                                If NullDonneVide(rs1.Fields("ENV_TYPE_FLUX")) = "T" Then
                                    nomdossref = nomdossref & "TEST/" & nosuj
                                Else
                                    nomdossref = nomdossref & "/" & nosuj
                                End If
                            End If
                    End Select
                End If
                ' Loads every row with this BAL and file, whatever its state, because they travel
                ' as one file and are all marked as sent afterwards.
                sq = "SELECT ENVOI_LOT.ENV_CODE, ENVOI_LOT.ENV_PREFIXE_SUJET, ENVOI_LOT.NB_TRANS, ENVOI_LOT.ENV_BAL, ENVOI_LOT.ENV_FICHIER, ENVOI_LOT.ENV_NBRE_FSE, ENVOI_LOT.ENV_ETAT, ENVOI_LOT.ENV_DATE_ENVOI, ENVOI_LOT.ENV_RSS_SUJET, ENVOI_LOT.ENV_RSS_DEST From ENVOI_LOT WHERE (((ENVOI_LOT.ENV_BAL)='" & Replace(NullDonneVide(rs1.Fields("ENV_BAL")), "'", "''") & "') AND ((ENVOI_LOT.ENV_FICHIER)='" & Replace(NullDonneVide(rs1.Fields("ENV_FICHIER")), "'", "''") & "'))"
                rs2 = base_envoi.OpenRecordset(sq, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                'total des lots à expédier : j'en profite pour récupérer le nom du sujet et le numéro de lot de façon redondante
                nbrsess = 0
                nbrfactures = 0
                sq = ""
                While Not rs2.EOF
                    ' Code and prefix are taken from the first row while counts are summed over
                    ' all rows. Two rows with ENV_NBRE_FSE 2 and 3 give nbrsess = 5.
                    If nbrfactures = 0 Then
                        nbrfactures = rs2.Fields("ENV_CODE").Value
                        sq = NullDonneVide(rs2.Fields("ENV_PREFIXE_SUJET"))
                    End If
                    nbrsess = nbrsess + rs2.Fields("ENV_NBRE_FSE").Value
                    rs2.MoveNext()
                End While

                '15/03/16 : controle du sujet fournis par les SSV
                If encoursagrement Then
                    ' Right(Left("SV140800/", 8), 6) evaluates to "140800". A mismatch only shows
                    ' a warning and the send goes on.
                    If Right(sq, 6) <> Right(Left("SV140800/", 8), 6) Then
                        MsgBox("Attention : changement du sujet des messages, vérifier FISISV32.dll" & vbCrLf & "Sujet fourni par les SSV : " & Right(sq, 6) & vbCrLf & "Sujet défini dans FISISV32.DLL : " & Right(Left("SV140800/", 8), 6))
                    End If
                End If

                '---lecture de l'ARL Emetteur
                '08/03/11 TRIPLE SECURIT2
                If moderemplacement = 1 Then
                    ' nosuj is reused from here on as the emitter part of the subject.
                    nosuj = "00000" & identremplace & cleidentremplace
                Else
                    nosuj = rs1.Fields("ENV_ARL_EMETTEUR").Value
                End If
                'si le sujet ENV_PREFIXE_SUJET est vide on le récupère à la volée
                If Len(sq) = 0 Then
                    ' A null invoice type gets the SV131000 prefix.
                    If IsDBNull(rs1.Fields("ENV_TYPE_FACTURE").Value) Then
                        'fsv DRE
                        sujet_rss = "SV131000/" & nosuj & "/" & Today.ToString("yyyyMMdd") & TimeOfDay.ToString("HHmmss") & nbrfactures.ToString("00000") & "/" & nbrsess.ToString("00000")
                    Else
                        ' Type 1 uses "SV140800/". Other types use "DR" plus Right("SV140800/",
                        ' 7), which is "DR140800/", so no extra slash is needed before the
                        ' emitter.
                        If rs1.Fields("ENV_TYPE_FACTURE").Value = 1 Then
                            'fse
                            sujet_rss = "SV140800/" & nosuj & "/" & Today.ToString("yyyyMMdd") & TimeOfDay.ToString("HHmmss") & nbrfactures.ToString("00000") & "/" & nbrsess.ToString("00000")
                        Else
                            'fsv DRE
                            sujet_rss = "DR" & Right("SV140800/", 7) & nosuj & "/" & Today.ToString("yyyyMMdd") & TimeOfDay.ToString("HHmmss") & nbrfactures.ToString("00000") & "/" & nbrsess.ToString("00000")
                        End If
                    End If

                    'si le sujet ENV_PREFIXE_SUJET est renseigné donc fournis par ch
                Else
                    ' A prefix stored with the batch replaces the fixed one; only the emitter,
                    ' timestamp and counts are appended.
                    sujet_rss = sq & "/" & nosuj & "/" & Today.ToString("yyyyMMdd") & TimeOfDay.ToString("HHmmss") & nbrfactures.ToString("00000") & "/" & nbrsess.ToString("00000")
                End If
                ' Debug overrides from the ini prompt the user. InputBox returns an empty string
                ' on Cancel, which would then be used as the destination or folder.
                If declare32.GetPrivateProfileint("FORCAGE_DEBUG", "destinataire", 0, structures_publiques_generales.tcecini) <> 0 Then
                    nodest = InputBox("FORCAGE : entrez le destinataire" & vbCrLf & "[Défaut : " & nodest & "]", "FORCAGE", nodest)
                End If
                If declare32.GetPrivateProfileint("FORCAGE_DEBUG", "typeflux", 0, structures_publiques_generales.tcecini) <> 0 Then
                    nomdossref = InputBox("FORCAGE : entrez le type de flux" & vbCrLf & "[Défaut : " & nomdossref & "]", "FORCAGE", nomdossref)
                End If
                '---envoi du fichier
                n = FISISV_RSSsend(RecupRSSid(noadeli), Trim(nodest), sujet_rss, nomdossref & suffixe_compression, rs1.Fields("ENV_BAL").Value & rs1.Fields("ENV_FICHIER").Value)
                ' A failed send returns 0 after logging out and closing the service. Pairs
                ' committed earlier in the loop stay marked as sent.
                If n <> 0 Then
                    ResultatTransec = "Erreur rencontrée pendant l'envoi RSS : " & n
                    Log("Erreur rencontrée pendant l'envoi RSS : " & n)
                    ResultatTransecInt = 0
                    n = FISISV_RSSlogout()
                    n = FISISV_RSSclose()
                    System.Windows.Forms.Cursor.Current = declare32.vbnormal
                    TransEcrireResultat()
                    rs2.Close()
                    rs1.Close()
                    Return 0
                End If
                ' Rows are marked only after a successful send, inside one transaction. From this
                ' point, runtime errors jump to erreur, which rolls back the current pair only.
                UpgradeSupport.DAODBEngine_definst.BeginTrans()
                transouverte = True
                On Error GoTo erreur
                ' rs2 was read to EOF for the totals and must be rewound before editing.
                rs2.MoveFirst()
                While Not rs2.EOF
                    rs2.Edit()
                    rs2.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ENVOYE
                    ' trans_nblots counts rows updated, not files sent.
                    trans_nblots = trans_nblots + 1
                    rs2.Fields("ENV_DATE_ENVOI").Value = Today & " " & TimeOfDay
                    rs2.Fields("ENV_RSS_SUJET").Value = sujet_rss
                    rs2.Fields("ENV_RSS_DEST").Value = nodest
                    ' NB_TRANS counts how many times the row was sent, with null read as zero. The
                    ' first send stores 1.
                    rs2.Fields("NB_TRANS").Value = NullDonneZero(rs2.Fields("NB_TRANS")) + 1
                    rs2.Update(DAO.UpdateTypeEnum.dbUpdateRegular)
                    Log("Envoi RSS " & IIf(icompression = 1, "compressé ", "") & "lot=" & rs2.Fields("ENV_CODE").Value & " Numéro envoi=" & rs2.Fields("NB_TRANS").Value & " Praticien=" & nocps & " Message=" & sujet_rss & " Destinataire=" & nodest & " Contenu=" & nomdossref & suffixe_compression)
                    rs2.MoveNext()
                End While

                UpgradeSupport.DAODBEngine_definst.CommitTrans(0)
                transouverte = False
                rs2.Close()
                rs2 = Nothing

            End If
            ' Rows repeating the previous pair skip straight to here.
            rs1.MoveNext()
        End While
        rs1.Close()

        System.Windows.Forms.Cursor.Current = declare32.vbnormal
        ResultatTransec = "Transmission effectuée correctement"
        ' True stored in a Short is -1, the success value of the header.
        ResultatTransecInt = True
        TransEcrireResultat()
        Return True
' Reached only through On Error after a send. It rolls back the open transaction, closes the
' recordsets, logs out, closes the service and returns False (0).
erreur:
        ResultatTransec = "ERREUR programme : " & ErrorToString()
        ResultatTransecInt = 0
        TransEcrireResultat()
        Log("ERREUR programme : " & ErrorToString())
        System.Windows.Forms.Cursor.Current = declare32.vbnormal
        If transouverte Then UpgradeSupport.DAODBEngine_definst.Rollback()
        If Not rs2 Is Nothing Then rs2.Close()
        rs1.Close()
        n = FISISV_RSSlogout()
        n = FISISV_RSSclose()
        Return False
    End Function

    ''' <summary>
    ''' Prefixes "0" to the number, e.g. "123456789" becomes "0123456789", which is the same form as
    ''' the rss.ini section names.
    ''' </summary>
    Public Function RecupRSSid(ByRef pCPS As String) As String
        RecupRSSid = "0" & pCPS
    End Function

    Private iARLTraites As Short

    '------------------------------------------------------------------------
    ' But        : Fait tous les transferts sur le RSS(envoifichiers et recuparl)
    ' Remarque   : rien
    ' Entrée     : rien
    ' Sortie     : -1=succès 0=échec
    '------------------------------------------------------------------------
    Public Function RSSTransferts(ByRef bJeCause As Short) As Short
        Dim rs As DAO.Recordset
        Dim noidentfacarec As String
        Dim noidentnat As String
        Dim lret As Integer
        Dim lret2 As Integer
        Dim nomcle As String
        Dim LOGINout As String = Space(255)
        Dim nomcle2 As String
        Dim AQuatreYeuxLeSecret As Short
        Dim nbrerreurs As Short
        Dim rep As Short
        Dim rssinitialise As Short
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Starts at -1 (True) and drops to 0 when card registration fails for a practitioner. It
        ' decides the final result while the loop goes on with the other rows.
        nbrerreurs = -1
        ' Records whether at least one practitioner had both a login and a password.
        AQuatreYeuxLeSecret = False
        ' With the default 1, only the current practitioner (identtableprat) is processed; 0
        ' processes every practitioner with an invoicing number and key.
        If declare32.GetPrivateProfileint("ParamEnv", "situationcourante", 1, tcecini) Then
            rs = bdd.OpenRecordset("select * from praticien where idps = " & identtableprat & " and noidentfac is not null and cleidentfac is not null", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Else
            rs = bdd.OpenRecordset("select * from praticien where noidentfac is not null and cleidentfac is not null", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If
        'pout chaque CPS on cherche successivement un couple login/mot de passe RPPS , si non trouvé ADELI
        While Not rs.EOF
            System.Windows.Forms.Application.DoEvents()
            ' Invoicing number plus key, used in logs and passed as the card number for receiving
            ' and sending.
            noidentfacarec = rs.Fields("noidentfac").Value & rs.Fields("cleidentfac").Value
            'on recupère noidentnat car c'est lui qui donne la clé d'association d'un couple login/mot de passe dans rss.ini
            'mais il est peut être à null (donc pas enregistré à la création de la cps par cartecp.dll)
            If IsDBNull(rs.Fields("noidentnat").Value) Then
                MsgBox("Enregistrement PRATICIEN non valide (Champ noidentnat invalide)" & vbCrLf & "Télétransmission IMPOSSIBLE" & vbCrLf & "Contactez le support technique TransCAM", vbCritical, "TransCAM")
                ResultatTransec = "Enregistrement PRATICIEN non valide (Champ noidentnat invalide), télétransmission IMPOSSIBLE : contactez le support technique TransCAM"
                rs.Close()
                ResultatTransecInt = False
                System.Windows.Forms.Cursor.Current = declare32.vbnormal
                TransEcrireResultat()
                Return False
            End If
            noidentnat = rs.Fields("noidentnat").Value
            nomcle = "0" & noidentnat
            ' Both keys are read into the same buffer; only the lengths lret and lret2 are used.
            ' The "8" section is tried only when both keys are missing under "0".
            lret = GetPrivateProfileString(nomcle, "Pop3Login", "", LOGINout, 255, "rss.ini")
            nomcle2 = "0" & noidentnat
            lret2 = GetPrivateProfileString(nomcle2, "Pop3Password", "", LOGINout, 255, "rss.ini")
            nomcle = "0" & noidentnat
            If lret = 0 And lret2 = 0 Then
                nomcle = "8" & noidentnat
                lret = GetPrivateProfileString(nomcle, "Pop3Login", "", LOGINout, 255, "rss.ini")
                nomcle2 = "8" & noidentnat
                lret2 = GetPrivateProfileString(nomcle2, "Pop3Password", "", LOGINout, 255, "rss.ini")
                If lret <> 0 Or lret2 <> 0 Then
                    nomcle = "8" & noidentnat
                End If
            End If
            'pour l'instant un seul couple login/mot de passe
            'il faut associer la clé noidentfac cleidentfac ou le couple noidentnat cleidentnat au couple login/mot de passe
            'on stock une clé login/mot de passe par noidentfac cleidentfac
            If lret <> 0 And lret2 <> 0 Then
                AQuatreYeuxLeSecret = True
                ' When registration does not return True, nbrerreurs becomes 0 and nothing is
                ' exchanged for this card.
                If vbcartecps.InsererCPS_v2(noidentnat, rs.Fields("nomps").Value & " " & rs.Fields("prenomps").Value) = True Then
                    ' The service is initialised once per run. Code -1 is logged and the run
                    ' continues; any other non-zero code aborts.
                    If Not rssinitialise Then
                        rssinitialise = True
                        lret = FISISV_RSSinit()
                        If lret <> 0 Then
                            If lret = -1 Then
                                Log("Erreur de connexion, Impossible d'accéder au Réseau Santé Social mais on continue")
                                'si c'est une erreur de connexion on peut continuer car le message est déjà affiché
                            Else
                                ResultatTransec = "Erreur rencontrée dans RSS_init : " & lret
                                rs.Close()
                                Log("Erreur rencontrée dans RSS_init : " & lret)
                                ResultatTransecInt = 0
                                System.Windows.Forms.Cursor.Current = declare32.vbnormal
                                TransEcrireResultat()
                                Return False
                            End If
                        End If
                    End If
                    'connexion
                    lret = FISISV_RSSlogin(RecupRSSid(noidentnat))
                    If lret <> 0 Then
                        lret = FISISV_RSSclose()
                        ResultatTransec = "Erreur de connexion, login=" & RecupRSSid(noidentfacarec)
                        rs.Close()
                        ResultatTransecInt = 0
                        System.Windows.Forms.Cursor.Current = declare32.vbnormal
                        TransEcrireResultat()
                        Log("Erreur de connexion, login=" & RecupRSSid(noidentfacarec))
                        Return False
                    Else
                        'si réception OK on continue, sinon on ferme tout et on quitte la fonction
                        Log("Réception des fichiers : no de cps = " & noidentfacarec)
                        ' rep is -1 and is passed as bJeCause to the receive and send calls.
                        rep = -1
                        ' Order per card: receive, process ARL/RSP from the inbox and ANR/service
                        ' files from the error box, send, then handle batches without ARL.
                        If RSSrecevoir(noidentfacarec, rep) Then
                            TransTraiterTousARLetRSP_BALin(True)
                            TransTraiterTousANRetService_BALerr(True)
                            Log("Envoi des fichiers : no de cps = " & noidentfacarec)
                            rep = -1
                            ' Not binds more loosely than =, so the test is Not (result = True). A
                            ' return of 0 enters the error branch.
                            If Not RSSEnvoyerFichiers(noidentfacarec, noidentnat, rep) = True Then
                                ResultatTransec = "Erreur d'envoi des fichiers : no de cps = " & noidentfacarec
                                rs.Close()
                                ResultatTransecInt = 0
                                System.Windows.Forms.Cursor.Current = declare32.vbnormal
                                TransEcrireResultat()
                                Log("Erreur d'envoi des fichiers : no de cps = " & noidentfacarec)
                                RSSTransferts = False
                                lret = FISISV_RSSlogout()
                                ' rssinitialise is already set here, so RSSclose is not called. On
                                ' a send error, RSSEnvoyerFichiers has already logged out and
                                ' closed.
                                If Not rssinitialise Then lret = FISISV_RSSclose()
                                Exit Function
                            Else
                                lret = TransTraiterLotsPraticienSansARL(noidentfacarec)
                            End If
                        Else
                            ResultatTransec = "Erreur de réception des fichiers : no de cps = " & noidentfacarec
                            rs.Close()
                            ResultatTransecInt = 0
                            System.Windows.Forms.Cursor.Current = declare32.vbnormal
                            TransEcrireResultat()
                            Log("Erreur de réception des fichiers : no de cps = " & noidentfacarec)
                            RSSTransferts = False
                            lret = FISISV_RSSlogout()
                            If Not rssinitialise Then lret = FISISV_RSSclose()
                            Exit Function
                        End If
                        ' Each card logs out before the next login; the service itself is closed
                        ' once, after the loop.
                        transvoirfichiersamettreajour()
                        lret = FISISV_RSSlogout()
                        If Not rssinitialise Then lret = FISISV_RSSclose()
                    End If
                Else
                    nbrerreurs = 0
                End If
            End If
            rs.MoveNext()
        End While
        rs.Close()
        rs = Nothing
        If rssinitialise Then lret = FISISV_RSSclose()
        System.Windows.Forms.Cursor.Current = declare32.vbnormal
        ' The message appears only for an interactive call where no practitioner had both keys.
        If bJeCause Then
            If Not AQuatreYeuxLeSecret Then
                MsgBox("L'accès au Réseau Santé Social n'a pas été paramétré correctement. Les transferts n'ont pas été effectués.", vbInformation, "TransCAM")
            End If
        End If
        ' Returns -1 unless some card registration failed.
        If nbrerreurs Then
            Return True
        Else
            Return False
        End If
    End Function

    '------------------------------------------------------------------------
    ' But        : Reception de tous les ARL et RSP
    ' Remarque   : Les fichiers resultat ne sont pas branché
    '              cette fonction considère que les cps sont déjà associées à
    '              une clé de connexion
    ' Entrée     : NO DE CPS
    ' Sortie     : 0=échec -1=succès
    '------------------------------------------------------------------------
    Public Function RSSrecevoir(ByRef nocps As String, ByRef bJeCause As Short) As Short
        Dim balin As String
        Dim balerr As String
        Dim repex As String = Space(255)
        Dim lret As Integer
        Dim cledeconnexion As String
        Dim repsoural As String = Space(255)
        Dim appel_reception As String
        Dim noemet As String
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Each folder comes from the ini with a default and gets a trailing backslash, so the
        ' concatenations below produce valid paths.
        lret = GetPrivateProfileString("inbox", "balinpath", "In\", repsoural, 255, tcecini)
        balin = Trim(Left(repsoural, lret))
        If Right(balin, 1) <> "\" Then balin = balin & "\"

        lret = GetPrivateProfileString("RSS", "balerrpath", "Err\", repsoural, 255, tcecini)
        balerr = Trim(Left(repsoural, lret))
        If Right(balerr, 1) <> "\" Then balerr = balerr & "\"

        ' repsoural served as a buffer above; from here it holds the mailbox root.
        lret = GetPrivateProfileString("general", "balpath", "C:\TransCAM\BAL\", repex, 255, tcecini)
        repsoural = Trim(Left(repex, lret))
        If Right(repsoural, 1) <> "\" Then repsoural = repsoural & "\"
        'racine bal
        cledeconnexion = TransGetRacineBAL(nocps, 1)
        If Right(cledeconnexion, 1) <> "\" Then cledeconnexion = cledeconnexion & "\"
        balin = repsoural & cledeconnexion & balin
        balerr = repsoural & cledeconnexion & balerr
        If moderemplacement = 1 Then
            noemet = identremplace & cleidentremplace
            Log("Réception des fichier du PS : " & noemet & " (Mode remplacement)")
        Else
            noemet = nocps
        End If
        ' The receive call address is "SV/00000" followed by the emitter, which is the substitute
        ' identity in replacement mode.
        appel_reception = "SV/00000" & noemet
        lret = FISISV_RSSreceive(balin, balerr, appel_reception)
        ' Both 0 and -1 count as success. Any other code logs out, closes the service and returns
        ' False.
        If lret <> 0 And lret <> -1 Then
            lret = FISISV_RSSlogout()
            lret = FISISV_RSSclose()
            ResultatTransec = "Erreur de récupération des ARL et RSP"
            ResultatTransecInt = 0
            System.Windows.Forms.Cursor.Current = declare32.vbnormal
            TransEcrireResultat()
            Log("Erreur de récupération des ARL et RSP")
            Return False
        Else
            System.Windows.Forms.Cursor.Current = declare32.vbnormal
            ResultatTransec = "Transmission effectuée correctement"
            ResultatTransecInt = True
            TransEcrireResultat()
            Return True
        End If
    End Function
End Module
End Namespace
