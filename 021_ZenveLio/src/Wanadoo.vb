' Runs one exchange session with the remote messaging service through the Fisisv32 FISISV_WANADOO*
' routines. WANADOOTransferts walks the practitioner rows and initialises the link once. For each
' configured practitioner it logs in, calls WANADOOrecevoir to pull replies into mailbox folders,
' processes them, then calls WANADOOEnvoyerFichiers to send pending ENVOI_LOT batches and mark
' them sent. All three report through the shared ResultatTransec/ResultatTransecInt pair, written
' to storage by TransEcrireResultat. They read settings from the tcecini file and switch
' identifiers when moderemplacement is 1. The expected order is init, then login, receive, send
' and logout per practitioner, with close after init has run.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Reflection
Imports Teleservices
Namespace ZenveLio
Module Wanadoo
    ''' <summary>
    ''' Sends every batch in state 5 for the practitioner, one message per distinct
    ''' ENV_BAL/ENV_FICHIER pair. The caller must already be logged in. Returns -1 when all groups
    ''' are sent, or 0 on the first send failure or on a runtime error while rows are being updated.
    ''' </summary>
    Public Function WANADOOEnvoyerFichiers(ByRef nocps As String, ByRef bJeCause As Short) As Short
        Dim retour As Integer
        Dim Ret As String
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim FromBal As String
        Dim toBal As String
        Dim fromFichier As String
        Dim tofichier As String
        Dim rdbref As DAO.Recordset
        Dim rdbFichier As DAO.Recordset
        Dim SQL As String
        Dim initiateur As String
        Dim domaine As String
        Dim sujetmess As String
        Dim jour As String
        Dim param_transecl As String
        Dim nofact As String
        Dim itype_facture As Object
        Dim nbrefse As Integer
        Dim nblot As Integer
        Dim i As String
        Dim lparam As String
        Dim lcontenu As String
        Dim stjalouse As String
        Dim message As String
        Dim mdest As String
        Dim mflux As String
        Dim j As String
        Dim SujetDefaut As String

        Dim FlagBALBAV As String
        FlagBALBAV = ""

        Dim FlagFICFIC As String
        FlagFICFIC = ""

        Dim lcps As String
        ' In replacement mode the emitter whose batches are selected is identremplace followed by
        ' cleidentremplace instead of nocps.
        If moderemplacement = 1 Then
            lcps = identremplace & cleidentremplace
        Else
            lcps = nocps
        End If


        ' DISTINCT can still yield several rows per ENV_BAL/ENV_FICHIER pair. Ordering by those
        ' two columns keeps each pair adjacent, so the change test below handles each pair once.
        SQL = "SELECT DISTINCT ENVOI_LOT.ENV_NO_EMETTEUR, ENVOI_LOT.ENV_TYPE_FLUX, ENVOI_LOT.ENV_DRE_ADRESSE,ENVOI_LOT.ENV_DRE_DOMAINE,ENVOI_LOT.ENV_TYPE_FACTURE, ENVOI_LOT.ENV_TYPE_EMETTEUR, ENVOI_LOT.ENV_ARL_EMETTEUR, ENVOI_LOT.ENV_NOM_PRAT, ENVOI_LOT.ENV_REGROUP_FIC, ENVOI_LOT.ENV_BAL, ENVOI_LOT.ENV_FICHIER " & "From ENVOI_LOT " & "Where (((ENVOI_LOT.ENV_NO_EMETTEUR) = '" & Replace(lcps, "'", "''") & "') And ((ENVOI_LOT.ENV_ETAT) = 5)) order by ENVOI_LOT.ENV_BAL, ENVOI_LOT.ENV_FICHIER "

        rdbref = base_envoi.OpenRecordset(SQL, Type:=DAO.RecordsetTypeEnum.dbOpenDynaset, Options:=dbOptions _
              )

        mdest = ""
        While rdbref.EOF = False

            ' A row is handled only when its pair differs from the last handled one. Option
            ' Compare Text makes the comparison case-insensitive. The flags start empty, so the
            ' first row is handled whenever either column is non-empty.
            If rdbref.Fields("ENV_BAL").Value <> FlagBALBAV Or rdbref.Fields("ENV_FICHIER").Value <> FlagFICFIC Then

                FlagBALBAV = rdbref.Fields("ENV_BAL").Value
                FlagFICFIC = rdbref.Fields("ENV_FICHIER").Value


                'si c'est un envoi vers l'assurance maladie
                If IsDBNull(rdbref.Fields("ENV_TYPE_FACTURE").Value) OrElse rdbref.Fields("ENV_TYPE_FACTURE").Value = 1 Then
                    Dim adressetemp As String
                    Dim codecaisse As String
                    Dim codecentre As String

                    ' Mid is 1-based: codecaisse is characters 17–18 and codecentre is characters
                    ' 21–23 of ENV_REGROUP_FIC.
                    codecaisse = Mid(rdbref.Fields("ENV_REGROUP_FIC").Value, 17, 2)
                    codecentre = Mid(rdbref.Fields("ENV_REGROUP_FIC").Value, 21, 3)
                    mdest = TransRecupAdressDest(codecaisse, codecentre)
                    initiateur = "FSE"
                    domaine = "B2"
                Else
                    mdest = rdbref.Fields("ENV_DRE_ADRESSE").Value & "@" & rdbref.Fields("ENV_DRE_DOMAINE").Value
                    initiateur = "DRE"
                    domaine = "DR"
                End If

                ret = "RSS"
                j = "fsereelle"
                ' VB's And does not short-circuit, so the ini value is read even when RSStest is
                ' false. If all three tests hold, the flow is plain. Otherwise character 24 of
                ' ENV_REGROUP_FIC decides, then ENV_TYPE_FLUX. For example, initiateur FSE,
                ' domaine B2 and a character 24 of "t" give "FSETEST/B2".
                If RSStest And (Mid(mdest, 3, 3) = "349") And CBool(GetPrivateProfileint(ret, j, 0, tcecini)) Then
                    mflux = initiateur & "/" & domaine
                Else

                    message = UCase(Mid(rdbref.Fields("ENV_REGROUP_FIC").Value, 24, 1))
                    If message = "T" Then
                        mflux = initiateur & "TEST/" & domaine
                    Else
                        If message = "D" Then
                            mflux = initiateur & "DEMO/" & domaine
                        Else
                            If NullDonneVide(rdbref.Fields("ENV_TYPE_FLUX")) = "D" Then
                                mflux = initiateur & "DEMO/" & domaine
                            Else
                                If NullDonneVide(rdbref.Fields("ENV_TYPE_FLUX")) = "T" Then
                                    mflux = initiateur & "TEST/" & domaine
                                Else
                                    mflux = initiateur & "/" & domaine
                                End If
                            End If
                        End If
                    End If
                End If
                'recherche des fichiers à envoyer
                SQL = "SELECT ENVOI_LOT.ENV_CODE, ENVOI_LOT.ENV_PREFIXE_SUJET, ENVOI_LOT.NB_TRANS, ENVOI_LOT.ENV_BAL, ENVOI_LOT.ENV_FICHIER, ENVOI_LOT.ENV_NBRE_FSE, ENVOI_LOT.ENV_ETAT, ENVOI_LOT.ENV_DATE_ENVOI, ENVOI_LOT.ENV_RSS_SUJET, ENVOI_LOT.ENV_RSS_DEST " & "From ENVOI_LOT WHERE (((ENVOI_LOT.ENV_BAL)='" & Replace(rdbref.Fields("ENV_BAL").Value, "'", "''") & "') AND ((ENVOI_LOT.ENV_FICHIER)='" & Replace(rdbref.Fields("ENV_FICHIER").Value, "'", "''") & "'))"
                rdbFichier = base_envoi.OpenRecordset(SQL, Type:=DAO.RecordsetTypeEnum.dbOpenDynaset, Options:=dbOptions _
                      )

                'calcul du nombre total de fse par lot
                nbrefse = 0
                nblot = 0
                tofichier = ""
                Do While rdbFichier.EOF = False
                    If nblot = 0 Then
                        nblot = rdbFichier.Fields("ENV_CODE").Value
                        tofichier = NullDonneVide(rdbFichier.Fields("ENV_PREFIXE_SUJET"))
                    End If
                    nbrefse = nbrefse + rdbFichier.Fields("ENV_NBRE_FSE").Value
                    rdbFichier.MoveNext()
                Loop

                'si utilisé pour les agréments et pas en test alors verification de cohérence entre le sujet du message
                'obtenu auprès des sss et celui programmé dans le fisisv32
                If encoursagrement Then
                    ' Right(Left("SV140800/",8),6) evaluates to "140800". A mismatch only shows a
                    ' warning, and sending continues.
                    If Right(tofichier, 6) <> Right(Left("SV140800/", 8), 6) Then
                        MsgBox("Attention : changement du sujet des messages, vérifier FISISV32.dll" + vbCrLf + "Sujet fourni par les SSV : " + Right(tofichier, 6) + vbCrLf + "Sujet défini dans FISISV32.DLL : " + Right(Left("SV140800/", 8), 6))
                    End If
                End If

                ' initiateur is reused here and now holds the sender identity that goes into the
                ' subject.
                If moderemplacement = 1 Then
                    initiateur = "00000" & identremplace & cleidentremplace
                Else
                    initiateur = rdbref.Fields("ENV_ARL_EMETTEUR").Value
                End If

                'calcul du libellé du message sans le numéro du message
                jour = initiateur & "/" & Today.ToString("yyyyMMdd") & TimeOfDay.ToString("HHmmss") & nblot.ToString("00000") & "/" & nbrefse.ToString("00000")


                'calcul du sujet du message
                If Len(tofichier) = 0 Then
                    If IsDBNull(rdbref.Fields("ENV_TYPE_FACTURE").Value) Then
                        sujetmess = "SV131000/" & jour
                    Else
                        If rdbref.Fields("ENV_TYPE_FACTURE").Value = 1 Then
                            sujetmess = "SV140800/" & jour
                        Else
                            sujetmess = "DR" & Right("SV140800/", 7) & jour
                        End If
                    End If
                Else
                    sujetmess = tofichier & "/" & jour
                End If

                lparam = "FORCAGE_DEBUG"
                i = "destinataire"
                ' A non-zero FORCAGE_DEBUG entry lets the operator override the destination and
                ' the flow type. Cancelling InputBox returns an empty string, which then replaces
                ' the value.
                If GetPrivateProfileint(lparam, i, 0, tcecini) Then
                    mdest = InputBox("FORCAGE : entrez le destinataire" + vbCrLf + "[Défaut : " + mdest + "]", "FORCAGE", mdest)
                End If
                lparam = "FORCAGE_DEBUG"
                i = "typeflux"
                If GetPrivateProfileint(lparam, i, 0, tcecini) Then
                    mflux = InputBox("FORCAGE : entrez le type de flux" + vbCrLf + "[Défaut : " + mflux + "]", "FORCAGE", mflux)
                End If
                ' i and lcps are reused. The RSS id comes from nocps even in replacement mode, and
                ' lcps now holds the trimmed destination.
                i = RecupRSSid(nocps)
                lcps = Trim(mdest)
                stjalouse = rdbref.Fields("ENV_BAL").Value & rdbref.Fields("ENV_FICHIER").Value
                ' suffixe_compression is appended to the flow type, and the same flow text appears
                ' in the log line.
                retour = Fisisv32.FISISV_WANADOOsend(i, lcps, sujetmess, mflux & suffixe_compression, stjalouse)

                ' A non-zero return counts as failure: the session is logged out and closed, and 0
                ' is returned. Groups already committed stay marked as sent.
                If retour Then
                    ResultatTransec = "Erreur rencontrée pendant l'envoi Wanadoo Santé : " & retour
                    Log("Erreur rencontrée pendant l'envoi Wanadoo Santé : " & retour)
                    ResultatTransecInt = 0
                    retour = Fisisv32.FISISV_WANADOOlogout()
                    retour = Fisisv32.FISISV_WANADOOclose()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    TransEcrireResultat()
                    WANADOOEnvoyerFichiers = 0 'retourner Faux
                    rdbFichier.Close()
                    rdbref.Close()
                    Exit Function
                End If
                ' The transaction covers only this group's updates. The handler is armed just
                ' before, so an error rolls back this group and ends the session.
                DAODBEngine_definst.BeginTrans()
                On Error GoTo mauvaisecpsenvoi
                rdbFichier.MoveFirst()
                While Not rdbFichier.EOF
                    rdbFichier.Edit()
                    ' Each row gets the sent state, a send date built from Today and TimeOfDay,
                    ' the subject, the destination, and NB_TRANS incremented, with null counted as
                    ' 0. trans_nblots counts every row marked.
                    rdbFichier.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ENVOYE
                    trans_nblots = trans_nblots + 1
                    rdbFichier.Fields("ENV_DATE_ENVOI").Value = Today & " " & TimeOfDay
                    rdbFichier.Fields("ENV_RSS_SUJET").Value = sujetmess
                    rdbFichier.Fields("ENV_RSS_DEST").Value = mdest
                    rdbFichier.Fields("NB_TRANS").Value = NullDonneZero(rdbFichier.Fields("NB_TRANS")) + 1
                    rdbFichier.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                    Log("Envoi " & IIf(icompression = 1, "compressé ", "") & "Wanadoo Santé lot=" & rdbFichier.Fields("ENV_CODE").Value & " Numéro envoi=" & rdbFichier.Fields("NB_TRANS").Value & " Praticien=" + nocps + " Message=" + sujetmess + " Destinataire=" + mdest + " Contenu=" + mflux + suffixe_compression)

                    rdbFichier.MoveNext()
                End While
                DAODBEngine_definst.CommitTrans(0)
                ' Disarms the handler, so later errors in the loop propagate to the caller instead
                ' of rolling back.
                On Error GoTo 0
                rdbFichier.Close()
            End If

            rdbref.MoveNext()
        End While
        rdbref.Close()

        ' Reached also when no batch was pending, which still counts as success.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ResultatTransec = "Transmission effectuée correctement"
        ResultatTransecInt = -1
        TransEcrireResultat()
        WANADOOEnvoyerFichiers = -1
        Exit Function
' Records the error, rolls back the open group, closes both recordsets and the session, then
' returns 0.
mauvaisecpsenvoi:
        ResultatTransec = "ERREUR programme : " & VB.ErrorToString()
        ResultatTransecInt = 0
        TransEcrireResultat()
        Log("ERREUR programme : " & VB.ErrorToString())
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        DAODBEngine_definst.Rollback()
        rdbFichier.Close()
        rdbref.Close()
        retour = Fisisv32.FISISV_WANADOOlogout()
        retour = Fisisv32.FISISV_WANADOOclose()
        WANADOOEnvoyerFichiers = 0
    End Function

    ''' <summary>
    ''' Builds the inbox and error folder paths, then downloads the practitioner's messages into
    ''' them. Returns True (-1) or False (0).
    ''' </summary>
    Public Function WANADOOrecevoir(ByRef nocps As String, ByRef bJeCause As Short) As Short
        Dim tmpbal As String
        Dim BALin As String
        Dim BalErr As String
        Dim balerrcomplet As String
        Dim defaut As String
        Dim total As Integer
        Dim lbuffer As String
        Dim lbuffer2 As String
        Dim tc As String
        Dim ret As String
        Dim racinebal As String
        Dim lcps As String
        Dim i As String
        Dim j As String

        ' GetPrivateProfileString writes into a preallocated buffer. The returned length is
        ' applied with Left, so reusing lbuffer leaves no stale characters.
        lbuffer = Space(255)
        lbuffer2 = Space(255)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        i = "inbox"
        j = "balinpath"
        defaut = "In\"
        total = GetPrivateProfileString([i], [j], defaut, lbuffer, 255, tcecini)
        tmpbal = Trim(Left(lbuffer, total))
        If Right(tmpbal, 1) <> "\" Then
            tmpbal = tmpbal & "\"
        End If
        i = "RSS"
        j = "balerrpath"
        defaut = "Err\"
        total = GetPrivateProfileString([i], [j], defaut, lbuffer, 255, tcecini)
        BalErr = Trim(Left(lbuffer, total))
        If Right(BalErr, 1) <> "\" Then
            BalErr = BalErr & "\"
        End If

        i = "general"
        j = "balpath"
        defaut = "C:\TransCAM\BAL\"
        total = GetPrivateProfileString([i], [j], defaut, lbuffer2, 255, tcecini)
        BALin = Trim(Left(lbuffer2, total))
        If Right(BALin, 1) <> "\" Then
            BALin = BALin & "\"
        End If
        racinebal = TransGetRacineBAL(nocps, 1)
        If Right(racinebal, 1) <> "\" Then
            racinebal = racinebal & "\"
        End If
        ' Both paths share the balpath root and the practitioner's folder. For example, "D:\B\",
        ' "R1\" and "In\" give "D:\B\R1\In\", with "D:\B\R1\Err\" for errors. The folder comes
        ' from nocps even in replacement mode.
        balerrcomplet = BALin
        BALin = BALin & racinebal & tmpbal
        balerrcomplet = balerrcomplet & racinebal & BalErr
        If moderemplacement = 1 Then
            lcps = identremplace & cleidentremplace
            Log("Réception des fichier du PS : " & lcps & " (Mode remplacement)")
        Else
            lcps = nocps
        End If
        ' The last argument passed to the receive routine is "SV/00000" followed by the
        ' identifier.
        tc = "SV" & "/00000" & lcps
        total = Fisisv32.FISISV_WANADOOreceive(BALin, balerrcomplet, tc)
        ' A non-zero result means failure: the session is logged out and closed here before
        ' returning False.
        If total Then
            total = Fisisv32.FISISV_WANADOOlogout()
            total = Fisisv32.FISISV_WANADOOclose()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ResultatTransec = "Erreur de récupération des ARL et RSP"
            ResultatTransecInt = 0
            TransEcrireResultat()
            Log("Erreur de récupération des ARL et RSP")
            WANADOOrecevoir = False
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ResultatTransec = "Transmission effectuée correctement"
            ResultatTransecInt = -1
            TransEcrireResultat()
            WANADOOrecevoir = True 'retourner Vrai
        End If
    End Function

    ''' <summary>
    ''' Processes every practitioner with a billing number and key. Returns False on the first hard
    ''' error. It returns True otherwise, unless a card check failed for some practitioner.
    ''' </summary>
    Public Function WANADOOTransferts(ByRef bJeCause As Short) As Short
        Dim prev As Boolean
        Dim rdb As DAO.Recordset
        Dim noidentfac As String
        Dim noidentnat As String
        Dim lbuffer As String
        Dim lbuffer2 As String
        Dim total As Integer
        Dim retour As Integer
        Dim connexionok As Short
        Dim deconnectioteffectuee As Boolean
        Dim nb As Integer
        Dim nb2 As Integer
        Dim sresultattransec As Short
        Dim errconnexion As Short
        Dim i As String
        Dim j As String

        errconnexion = 0 'erreur de connexion false

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        lbuffer = Space(255)
        sresultattransec = -1
        i = "ParamEnv"
        j = "situationcourante"
        ' situationcourante defaults to 1, which limits the run to the current practitioner
        ' identtableprat. With 0, all practitioners are processed.
        If GetPrivateProfileint(i, j, 1, tcecini) Then
            rdb = bdd.OpenRecordset("select * from praticien where idps = " & identtableprat & " and noidentfac is not null and cleidentfac is not null", Type:=DAO.RecordsetTypeEnum.dbOpenDynaset, Options:=dbOptions)
        Else
            rdb = bdd.OpenRecordset("select * from praticien where noidentfac is not null and cleidentfac is not null", Type:=DAO.RecordsetTypeEnum.dbOpenDynaset, Options:=dbOptions)
        End If
        While rdb.EOF = False
            ' The number plus its key names the ini section "WS_0" & noidentfac and yields the RSS
            ' login id.
            noidentfac = rdb.Fields("noidentfac").Value & rdb.Fields("cleidentfac").Value
            ' A missing national identifier aborts the whole run, including for practitioners not
            ' yet processed.
            If IsDBNull(rdb.Fields("noidentnat").Value) Then
                MsgBox("Enregistrement PRATICIEN non valide (Champ noidentnat invalide)" & vbCrLf & "Télétransmission IMPOSSIBLE" & vbCrLf & "Contactez le support technique TransCAM", MsgBoxStyle.Critical, "TransCAM")
                ResultatTransec = "Enregistrement PRATICIEN non valide (Champ noidentnat invalide), télétransmission IMPOSSIBLE : contactez le support technique TransCAM"
                ResultatTransecInt = 0
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                TransEcrireResultat()
                WANADOOTransferts = False
                rdb.Close()
                Exit Function
            End If
            noidentnat = rdb.Fields("noidentnat").Value
            ' Only the length of Pop3Login decides whether the practitioner is processed.
            ' Practitioners with no login are skipped silently.
            total = GetPrivateProfileString("WS_0" & noidentfac, "Pop3Login", "", lbuffer, 255, fisisv32ini)
            retour = GetPrivateProfileString("WS_0" & noidentfac, "Pop3Password", "", lbuffer, 255, fisisv32ini)
            If total Then
                errconnexion = -1
                i = "ParamEnv"
                j = "pasdelecturecps"
                ' A non-zero pasdelecturecps skips the card check. A failed InsererCPS_v2 skips
                ' this practitioner and makes the final result False, but the loop continues.
                If GetPrivateProfileint(i, j, 0, tcecini) Then
                    prev = True
                Else
                    prev = InsererCPS_v2(noidentnat, rdb.Fields("nomps").Value & " " & rdb.Fields("prenomps").Value)
                End If
                If prev Then
                    ' deconnectioteffectuee flags that FISISV_WANADOOinit has run, so init happens
                    ' once per run. Any code other than 0 or -1001 aborts.
                    If Not deconnectioteffectuee Then
                        deconnectioteffectuee = True
                        retour = Fisisv32.FISISV_WANADOOinit()
                        Select Case retour
                            Case 0
                                'no error just ignore
                            Case -1001 'utilisateur appuie sur cancel
                                If bJeCause Then
                                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                    MsgBox("Transmission annulée par l'utilisateur.", MsgBoxStyle.Exclamation, "TransCAM")
                                End If
                                ResultatTransec = "Transmission annulée par l'utilisateur."
                                ResultatTransecInt = 0
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                TransEcrireResultat()
                                WANADOOTransferts = False
                                rdb.Close()
                                Exit Function
                            Case Else
                                ResultatTransec = "Erreur rencontrée dans WANADOOinit : " & retour
                                Log("Erreur rencontrée dans WANADOOinit : " & retour)
                                ResultatTransecInt = 0
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                TransEcrireResultat()
                                WANADOOTransferts = False
                                rdb.Close()
                                Exit Function
                        End Select
                    End If

                    ' The login uses this practitioner's RSS id. On failure the link is closed and
                    ' the run stops.
                    i = RecupRSSid(noidentfac)
                    retour = Fisisv32.FISISV_WANADOOlogin(i)
                    If retour Then
                        retour = Fisisv32.FISISV_WANADOOclose()
                        ResultatTransec = "Erreur de connexion, login=" & RecupRSSid(noidentfac)
                        ResultatTransecInt = 0
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        TransEcrireResultat()
                        Log("Erreur de connexion, login=" & RecupRSSid(noidentfac))
                        WANADOOTransferts = False
                        rdb.Close()
                        Exit Function
                    End If

                    Log("Réception des fichiers : no de cps = " & noidentfac)
                    ' WANADOOrecevoir returns a Short. Compared with True it matches -1, which is
                    ' also what WANADOOEnvoyerFichiers returns on success.
                    If WANADOOrecevoir(noidentfac, True) = True Then
                        ' Incoming replies are processed before sending, so the batch states they
                        ' update are current when pending batches are selected and when lots
                        ' without ARL are handled.
                        TransTraiterTousARLetRSP_BALin(True)
                        TransTraiterTousANRetService_BALerr(True)

                        Log("Envoi des fichiers : no de cps = " & noidentfac)
                        If Not WANADOOEnvoyerFichiers(noidentfac, True) = True Then
                            ResultatTransec = "Erreur d'envoi des fichiers : no de cps = " & noidentfac
                            ResultatTransecInt = 0
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                            TransEcrireResultat()
                            Log("Erreur d'envoi des fichiers : no de cps = " & noidentfac)
                            WANADOOTransferts = False
                            retour = Fisisv32.FISISV_WANADOOlogout()
                            If Not deconnectioteffectuee Then retour = Fisisv32.FISISV_WANADOOclose()
                            rdb.Close()
                            Exit Function
                        End If
                        Log("Traitement des lots sans ARL " & noidentfac)
                        nb = TransTraiterLotsPraticienSansARL(noidentfac)
                    Else
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        ResultatTransec = "Erreur de réception des fichiers : no de cps = " & noidentfac
                        ResultatTransecInt = 0
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        TransEcrireResultat()
                        Log("Erreur de réception des fichiers : no de cps = " & noidentfac)
                        WANADOOTransferts = False
                        retour = Fisisv32.FISISV_WANADOOlogout()
                        If Not deconnectioteffectuee Then retour = Fisisv32.FISISV_WANADOOclose()
                        rdb.Close()
                        Exit Function
                    End If

                    Log("Voir fichiers à mettre à jour " & noidentfac)
                    TransVoirFichiersaMettreajour()
                    Log("Déconnection " & noidentfac)

                    retour = Fisisv32.FISISV_WANADOOlogout()
                    ' The flag is always set at this point, so each practitioner is only logged
                    ' out here. The link is closed once, after the loop.
                    If Not deconnectioteffectuee Then retour = Fisisv32.FISISV_WANADOOclose()
                Else
                    sresultattransec = 0
                End If
            End If

            rdb.MoveNext()
        End While
        rdb.Close()
        ' Closes the link only if init ran. When no practitioner qualified, the link was never
        ' opened.
        If deconnectioteffectuee Then retour = Fisisv32.FISISV_WANADOOclose()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' errconnexion stays 0 when no practitioner had a Pop3Login. The notice appears only in
        ' interactive runs.
        If bJeCause Then
            If Not errconnexion Then MsgBox("L'accès à Wanadoo Santé n'a pas été paramétré correctement. Les transferts n'ont pas été effectués.", MsgBoxStyle.Information, "TransCAM")
        End If

        ' True also when no practitioner was processed, since only a failed card check clears
        ' sresultattransec.
        If sresultattransec Then 'resultattransec n'est pas fausse
            WANADOOTransferts = True 'vrai
        Else
            WANADOOTransferts = False 'faux
        End If
    End Function
End Module
End Namespace
