' Holds the shared transmission settings and run counters, and drives a whole transmission run. It
' also builds mailbox (BAL) folder paths from INI keys and creates those folders. Transmission
' first checks the virus flag, demo mode and test mode, then resets the counters. If the saved
' protocol is not 2, it copies the account's mail settings into the fisisv32 INI and switches the
' protocol to 2. Only protocol 2 transmits: check mailboxes, generate files, run Internet
' transfers, process ARL/RSP replies and non-delivery notices, then convention files. The run ends
' with a disconnect and a summary built from the counters. With Option Compare Text, string
' comparisons such as the trailing-backslash tests ignore case.
Option Compare Text

Imports Teleservices

Namespace ZenveLio
Partial Public Module Transmit

    ''' <summary>
    ''' Set to True while Transmission runs and back to False just before each
    ''' montrerLogTransmission call at the end of a run.
    ''' </summary>
    Public logfenoption As Boolean

    Public rsparapprocher() As Integer
    Public RSStest As Integer
    Public RSScentretest As String
    Public icompression As Short
    Public suffixe_compression As String
    Public iDelaiRetransSiPasARL As Short
    Public iNbMaxTransLot As Short

    ''' <summary>
    ''' Run counters that Transmission sets to zero at its start and reads back into the final
    ''' summary text, so the summary covers only the current run.
    ''' </summary>
    Public trans_nblots As Integer
    Public trans_nbarl As Integer
    Public trans_nbrsp As Integer
    Public trans_nbArlRR As Integer
    Public trans_nblotsssarl As Integer
    Public trans_nbnotifnr As Integer
    Public trans_nberreurtrait As Integer

    ''' <summary>
    ''' Convention-file counters; the summary shows their block only when at least one of these six
    ''' is above zero.
    ''' </summary>
    Public trans_nbficnormesrecus As Integer
    Public trans_nbficnormesrejetes As Integer
    Public trans_nbconvtraites As Integer
    Public trans_nbregrouptraites As Integer
    Public trans_nbficnormesnontraites As Integer
    Public trans_nbficenattentedansconv As Integer

    Public ResultatTransec As String
    Public ResultatTransecInt As Short
    Private iARLTraites As Short

    ''' <summary>
    ''' Builds the mailbox folder from the first 8 characters of identfac plus a trailing backslash.
    ''' For example, "123456789" gives "12345678\". An empty identfac gives "\".
    ''' </summary>
    Public Function TransCheminBAL(ByVal identfac As String, ByVal coderegime As String) As String
        ' RETOURNE LE REPERTOIRE DE LA BOITE AUX LETTRES
        ' ATTENTION ON N UTILISE PLUS coderegime
        ' codregime = 1 pour les convs
        Dim balout As String
        Dim k As String
        k = " "
        ' récupération du suffixe du chemin de la BAL (regroupement+code praticien)
        k = Left(coderegime, 1)
        balout = Left(identfac, 8)
        If Right(balout, 1) <> "\" Then
            balout = balout & "\"
        End If
        TransCheminBAL = balout
    End Function

    ''' <summary>
    ''' Creates the mailbox folder when it does not exist and returns Nothing on success. On any
    ''' error it shows a message box and then throws, so the caller gets an exception after the user
    ''' has been told.
    ''' </summary>
    Public Function TransCreeBAL(ByVal bal As String) As Object
        On Error GoTo erreur
        TransCreeBAL = Nothing
        ' Dir is given the path without its trailing backslash when there is one. An empty bal
        ' makes Mid fail on a start position of 0, which lands in the error handler.
        If Mid(bal, Len(bal), 1) = "\" Then
            If Dir(Mid(bal, 1, Len(bal) - 1), vbDirectory) = "" Then
                MkDir(bal)
            End If
        Else
            If Dir(bal, vbDirectory) = "" Then
                MkDir(bal)
            End If
        End If
        Exit Function
erreur:
        MsgBox("Impossible de créer le répertoire boite aux lettres '" & bal & "'.", vbCritical + vbOKOnly, "TransCAM")
        Throw New Exception("Impossible de créer le répertoire boite aux lettres '" & bal & "'.")
    End Function

    ''' <summary>
    ''' Path is balpath from [general], then characters 8 to 15 of regroup, then baloutpath from
    ''' [outbox]. With the defaults and regroup "ABCDEFG12345678", the result is
    ''' "C:\TransCAM\BAL\12345678\Out\".
    ''' </summary>
    Public Function TransGetBALPath(ByVal regroup As String, ByVal lCodeRegime As Integer) As String
        Dim chemin As String
        Dim valeur_a As String
        chemin = Space(255)
        TransGetBALPath = ""
        Dim tailleret As Integer
        Dim suffixe As String
        Dim balout_partie1 As String
        Dim valeur As String
        Dim lSectionIni As String, lItemIni As String
        valeur = Space(255)
        lSectionIni = "outbox"
        lItemIni = "baloutpath"
        valeur_a = "Out\"
        ' GetPrivateProfileString returns how many characters it copied into the 255-space buffer,
        ' so Left(valeur, tailleret) drops the unused padding.
        tailleret = GetPrivateProfileString(lSectionIni, lItemIni, valeur_a, valeur, 255, tcecini)
        balout_partie1 = Trim(Left(valeur, tailleret))
        If Right(balout_partie1, 1) <> "\" Then
            balout_partie1 = balout_partie1 & "\"
        End If
        suffixe = Mid(regroup, 8, 8) & "\" & balout_partie1
        lSectionIni = "general"
        lItemIni = "balpath"
        valeur_a = "C:\TransCAM\BAL\"
        ' The same buffer-then-Left pattern, this time for the mailbox root; a trailing backslash
        ' is forced before the suffix is appended.
        tailleret = GetPrivateProfileString(lSectionIni, lItemIni, valeur_a, chemin, 255, tcecini)
        TransGetBALPath = Trim(Left(chemin, tailleret))
        If Right(TransGetBALPath, 1) <> ("\") Then TransGetBALPath = TransGetBALPath & "\"
        TransGetBALPath = TransGetBALPath & suffixe
    End Function

    ' ------------------------------------------------------------------------------
    ' ------------------------------------------------------------------------------
    ' ----------------------- DISPATCH DES FICHIERS I/O ----------------------------
    ' ------------------------------------------------------------------------------
    ' ------------------------------------------------------------------------------

    ' ---------------------------------- RECEPTION DES ARL -------------------------
    Public Sub TransVisuARL(ByVal codeFSE As Integer, Optional ByVal codeLOT As Object = Nothing)
        ' With Resume Next, a failed lot lookup leaves codeFSE unchanged and the viewer still
        ' opens.
        On Error Resume Next
        Dim rsSDES As DAO.Recordset
        ' A lot number only stands in for a missing FSE code; the first matching stockage_des row
        ' supplies SDES_CODE.
        If codeFSE = 0 And Not IsDBNull(codeLOT) Then
            rsSDES = bdd.OpenRecordset("select SDES_CODE, SDES_NO_LOT from stockage_des where SDES_NO_LOT = " & Val(NullDonneZero(codeLOT)), DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
            If Not rsSDES.EOF Then codeFSE = rsSDES.Fields("SDES_CODE").Value
            rsSDES.Close()
            rsSDES = Nothing
        End If
        ' visualiser_ARL takes no argument, so the FSE code must be placed in this global before
        ' the call.
        lFSEvisuARL = codeFSE  ' programme appelant
        interface_librairie.visualiser_ARL()
    End Sub

    Public Sub Transmission(ByVal bJeCause As Boolean)

        Dim premiereet As Boolean, nbdo As Integer
        Dim etbenc As String

        RSP_dre_annulation_a_generer = False
        rsp_courant.RSPtabdre = Nothing
        Dim res As Integer, codepraticien As String
        Dim rsprat As DAO.Recordset
        Dim resultat As String
        Dim i As Short, erreur As Short, err_ccam As Short

        Dim tstart As Date
        tstart = Now
        Dim tr As Integer
        ' The first-launch flag is cleared to "0" once read as 1; tr is reused afterwards only to
        ' receive INI write return codes.
        tr = GetPrivateProfileint("ParamEnv", "premierlancement140", 1, tcecini)
        If tr = 1 Then tr = WritePrivateProfileString("ParamEnv", "premierlancement140", "0", tcecini)

        ' When a virus was flagged, the user must confirm the machine is clean. Anything but Yes
        ' leaves the Sub before the cursor or recordset is touched. Yes clears the flag.
        If GetPrivateProfileint("RSS", "ATTENTION_VIRUS", 0, tcecini) <> 0 Then
            interface_librairie.montrerMessageAttente(False)
            Dim messvirus As String
            messvirus = "ATTENTION" & vbCrLf & vbCrLf
            messvirus = messvirus & "Un virus a été détecté dans vos envois ultérieurs. Vous devez interrompre toute télétransmission tant que votre poste n'a pas été décontaminé." & vbCrLf & vbCrLf
            messvirus = messvirus & "Confirmez-vous que votre poste a été décontaminé ?"
            If MsgBox(messvirus, MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "TransCAM") <> MsgBoxResult.Yes Then
                MsgBox("Vous ne pouvez pas télétransmettre tant que votre poste n'est pas décontaminé : abandon de la transmission.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "TransCAM")
                Exit Sub
            End If
            tr = WritePrivateProfileString("RSS", "ATTENTION_VIRUS", "0", tcecini)
        End If

        Cursor.Current = Cursors.WaitCursor

        ' codepraticien is noidentfac followed by cleidentfac, or empty when the practitioner has
        ' no row with both values.
        rsprat = bdd.OpenRecordset("select noidentfac, cleidentfac, noidentnat from praticien where idps = " & identtableprat & " and noidentfac is not null and cleidentfac is not null", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If rsprat.EOF Then
            codepraticien = ""
        Else
            codepraticien = rsprat.Fields("noidentfac").Value & rsprat.Fields("cleidentfac").Value
        End If

        If codepraticien = "" Then
        Else
            ' Runs only when a practitioner row exists, using its noidentfac.
            Delete_ReceptionARL_sansFichiers_parpraticien(rsprat.Fields("noidentfac").Value)
        End If

        ' In demo mode, only codes starting with "99" or "00" may transmit. For example,
        ' "991234567" continues while "751234567" shows the message and exits.
        If G_modedemonstration Then
            If Left(codepraticien, 2) <> "99" And Left(codepraticien, 2) <> "00" Then
                interface_librairie.montrerMessageAttente(False)
                Cursor.Current = Cursors.Default
                MsgBox("Version de démonstration : vous ne pouvez pas télétransmettre.", MsgBoxStyle.Exclamation, "TransCAM - Version de démonstration")
                rsprat.Close()
                rsprat = Nothing
                Exit Sub
            End If
        End If

        ' In test mode, a warning asks whether to go on; No is the default button and ends the Sub
        ' after closing the recordset.
        If iprotocole <> 0 And RSStest <> 0 Then
            If UCase(Left("ATSW1G0I0904", 8)) <> "TESTCNDA" Then
                interface_librairie.montrerMessageAttente(False)
                If MsgBoxResult.No = MsgBox("ATTENTION : " & vbCrLf & vbCrLf & "Vous êtes actuellement en mode TEST : vous ne devez transmettre que des factures de TEST. " & vbCrLf & "N'oubliez pas de revenir en mode normal quand vos tests seront terminés..." & vbCrLf & vbCrLf & "Voulez-vous continuer ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "TransCAM") Then
                    Cursor.Current = Cursors.Default
                    rsprat.Close()
                    rsprat = Nothing
                    Exit Sub
                End If
            End If
        End If

        'ajout
        res = Fisisv32.FISISV_VersionNumber()

        trans_nblots = 0
        trans_nbarl = 0
        trans_nbrsp = 0

        trans_nbArlRR = 0
        trans_nblotsssarl = 0
        trans_nbnotifnr = 0
        trans_nberreurtrait = 0

        trans_nbficnormesrecus = 0
        trans_nbficnormesrejetes = 0
        trans_nbconvtraites = 0
        trans_nbregrouptraites = 0
        trans_nbficnormesnontraites = 0
        trans_nbficenattentedansconv = 0

        logfenoption = True


        ' Protocol 2 needs no conversion; any other saved protocol is converted to Internet
        ' settings below when a practitioner row is found.
        If iprotocole = 2 Then
            'nothing
        Else

            Log("conversion Protocole transmission vers internet")

            ' The practitioner query is run again so the conversion reads a fresh row.
            If rsprat Is Nothing Or rsprat.EOF Then rsprat.Close() : rsprat = bdd.OpenRecordset("Select noidentfac, cleidentfac from praticien where idps = " & identtableprat & " And noidentfac Is Not Null And cleidentfac Is Not Null", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
            If Not rsprat.EOF Then

                Dim compteCourant As String = ""
                Dim connectioni As String = ""
                Dim codepratisssdot As String = CStr(rsprat.Fields("noidentfac").Value)
                Log("codePS = " & codepratisssdot)
                ' Under protocol 1, only the first 8 characters of noidentfac are used to locate
                ' the account's connection settings.
                If iprotocole = 1 Then codepratisssdot = Left(codepratisssdot, 8)
                retrieveConnectionIniInfos(connectioni, compteCourant, codepratisssdot, CStr(rsprat.Fields("cleidentfac").Value))
                ' The target section name is "0" followed by noidentfac and cleidentfac. For
                ' example, "12345678" and "9" give "0123456789".
                Dim rightCompte As String = "0" & videsinull(rsprat.Fields("noidentfac")) & videsinull(rsprat.Fields("cleidentfac"))
                Dim params As String = Space(255)

                ' Conversion en configuration de transfert Internet
                res = GetPrivateProfileString(connectioni, "SmtpServer", "smtp.sante.wanadoo.fr", params, 255, compteCourant)
                res = WritePrivateProfileString(rightCompte, "SmtpServer", Left(params, res), fisisv32ini)
                res = GetPrivateProfileString(connectioni, "Pop3Server", "pop.sante.wanadoo.fr", params, 255, compteCourant)
                res = WritePrivateProfileString(rightCompte, "Pop3Server", Left(params, res), fisisv32ini)
                res = GetPrivateProfileString(connectioni, "Pop3Login", "pop.sante.wanadoo.fr", params, 255, compteCourant)
                res = WritePrivateProfileString(rightCompte, "Pop3Login", Left(params, res), fisisv32ini)
                res = GetPrivateProfileString(connectioni, "Pop3Login.inactif", "", params, 255, compteCourant)
                res = WritePrivateProfileString(rightCompte, "Pop3Login.inactif", Left(params, res), fisisv32ini)
                res = GetPrivateProfileString(connectioni, "Pop3Password", "", params, 255, compteCourant)
                res = WritePrivateProfileString(rightCompte, "Pop3Password", Left(params, res), fisisv32ini)
                res = GetPrivateProfileString(connectioni, "MailAddr", "", params, 255, compteCourant)
                res = WritePrivateProfileString(rightCompte, "MailAddr", Left(params, res), fisisv32ini)
                res = GetPrivateProfileString(connectioni, "LocalHost", "localhost", params, 255, compteCourant)
                res = WritePrivateProfileString(rightCompte, "LocalHost", Left(params, res), fisisv32ini)
                res = GetPrivateProfileString(connectioni, "Smtpport", "25", params, 255, compteCourant)
                res = WritePrivateProfileString(rightCompte, "Smtpport", Left(params, res), fisisv32ini)
                res = GetPrivateProfileString(connectioni, "Smtplogin", CStr(False), params, 255, compteCourant)
                res = WritePrivateProfileString(rightCompte, "Smtplogin", Left(params, res), fisisv32ini)
                res = GetPrivateProfileString(connectioni, "Smtpuser", "", params, 255, compteCourant)
                res = WritePrivateProfileString(rightCompte, "Smtpuser", Left(params, res), fisisv32ini)
                res = GetPrivateProfileString(connectioni, "Smtppassword", "", params, 255, compteCourant)
                res = WritePrivateProfileString(rightCompte, "Smtppassword", Left(params, res), fisisv32ini)
                ' Saving protocol 2 both in the INI and in memory makes the Select below take the
                ' Internet branch, and later runs skip this conversion.
                res = WritePrivateProfileString("ParamEnv", "protocole", "2", tcecini)
                iprotocole = 2
            Else
                ' With no practitioner found, iprotocole keeps its old value, so the Select routes
                ' on that value.
                Log("pas de praticien trouvé " & identtableprat)
            End If
        End If

        ' The recordset is closed here on every path that reaches the Select.
        rsprat.Close()
        rsprat = Nothing

        ' Only case 2 transmits. Cases 1 and 3 show an error and jump to finpb, and an unknown
        ' value exits after resetting the log window.
        Select Case iprotocole


            Case 1 'Protocole 1.40.12 et Annexe 1 (Réseau de Santé)
                MessageBox.Show("Erreur, pas de Transmission 1.40.12 avec RSS. Mettez à jour vos paramètres de transmission!")
                GoTo finpb


            Case 2   ' protocole 140.12 et Annexe 3 et Internet
                ' The wait message is shown only when logfenetre is 0; the same check precedes
                ' each later step.
                If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 0 Then
                    interface_librairie.afficherMessageAttente("Démarrage de la transmission, protocole=Internet")
                    Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                End If

                Log("Démarrage de la transmission, protocole=Internet")

                If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 0 Then
                    interface_librairie.afficherMessageAttente("Verification BAL")
                    Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                End If
                TransVerifBAL()

                Log("BAL vérifiées, protocole=Internet")


                If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 0 Then
                    interface_librairie.afficherMessageAttente("Génération fichiers")
                    Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                End If
                ' CShort(True) is -1, so bJeCause reaches the generator as -1 or 0.
                erreur = TransGenerationFichiers(CShort(bJeCause))

                If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 0 Then
                    interface_librairie.afficherMessageAttente("Transferts Internet")
                    Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                End If

                If GetPrivateProfileint("Internet", "pasdelancementinternet", 0, tcecini) = 0 Then
                    ' An error during the Internet transfers jumps to finpb and skips reply
                    ' processing and the summary; On Error GoTo 0 then restores normal error
                    ' raising.
                    On Error GoTo finpb
                    erreur = INTERNETTransferts(bJeCause)
                    On Error GoTo 0
                Else
                    MsgBox("ATTENTION : Lancement internet désactivé dans le .INI !!", MsgBoxStyle.OkOnly, "TransCAM")
                    erreur = -1
                End If

                Dim perioated As Long
                ' Elapsed seconds since the run began are compared with purge/dureetrans (default
                ' 360). For example, a 400-second run writes purgeafaire=1.
                perioated = DateDiff(DateInterval.Second, tstart, Now)
                If perioated > GetPrivateProfileint("purge", "dureetrans", 360, tcecini) Then
                    Log("Durée de transmission max dépassée ... proposition de purge")
                    tr = WritePrivateProfileString("purge", "purgeafaire", "1", tcecini)
                End If


                If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 0 Then
                    interface_librairie.afficherMessageAttente("Traitement des ARLs et RSPs")
                    Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                End If
                ' Reply processing runs after the transfers so that ARL and RSP files received
                ' during them are included.
                erreur = TransTraiterTousARLetRSP_BALin(False)

                If GetPrivateProfileint("options", "logfenetre", 0, tcecini) = 0 Then
                    interface_librairie.afficherMessageAttente("Traitement des notifications de non remise")
                    Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                End If
                ' Non-delivery notices are processed last among the mailbox steps; err_ccam is not
                ' read in this Sub.
                err_ccam = TransTraiterTousANRetService_BALerr(False)

                interface_librairie.montrerMessageAttente(False)

                RSPAfficherRejets()

                TransKillTempNoname()


            Case 3   ' protocole 140.12 et Annexe 3 et Wanadoo Santé
                MessageBox.Show("Erreur, pas de Transmission 1.40.12 avec Wanadoo Santé. Mettez à jour vos paramètres de transmission!")
                GoTo finpb


            Case Else   ' pas de protocole définie

                ' An unknown protocol ends the Sub here, so neither the convention processing nor
                ' the disconnect below runs.
                MsgBox("Le protocole utilisé pour la télétransmission n'a pas été paramétré correctement. Les transferts n'ont pas été effectués.", MsgBoxStyle.Information, "TransCAM")
                Log("Le protocole utilisé pour la télétransmission n'a pas été paramétré correctement. Les transferts n'ont pas été effectués.")
                logfenoption = False
                interface_librairie.montrerLogTransmission("", logfenoption)
                Exit Sub


        End Select

        ' ----------------- TRAITEMENT DES FICHIERS DE CONVENTIONS --------------
        TransTraiterTousFichiersConvention_BALconv()

        RASdeconnexion()
        ' After the disconnect, Wait(2) is called before the final messages.
        Wait(2)

        interface_librairie.montrerMessageAttente(False)
        Log("Fin de la transmission, lots=" & trans_nblots & ", arl=" & trans_nbarl & ", lots à réenvoyer=" & trans_nblotsssarl & ", lots non reçus=" & trans_nbnotifnr)

        Dim res2 As String
        ' The sent-lot, ARL and RSP counts always appear in the summary; the other lines appear
        ' only when their counter is above zero.
        res2 = "Résultat de la transmission : " & vbCrLf & vbCrLf
        res2 = res2 & "Nombre de lots envoyés : " & trans_nblots & vbCrLf
        res2 = res2 & "Accusés de Réception Logiques (ARL) Reçus : " & trans_nbarl & "        " & vbCrLf
        res2 = res2 & "Signalement Paiement (RSP) Reçus : " & trans_nbrsp & "        " & vbCrLf & vbCrLf
        If trans_nblotsssarl > 0 Then
            res2 = res2 & "Lots à réenvoyer (ARL non reçu dans les délais) : " & trans_nblotsssarl & "       " & vbCrLf
        End If
        If trans_nbnotifnr > 0 Then
            res2 = res2 & "Lots à réenvoyer (non reçus par le destinataire) : " & trans_nbnotifnr & "       " & vbCrLf
        End If
        If trans_nberreurtrait > 0 Then
            res2 = res2 & "Erreurs de traitement générées : " & trans_nberreurtrait & "       " & vbCrLf
        End If
        If trans_nbArlRR > 0 Then
            res2 = res2 & "ARLs de Rapport de Réclamation : " & trans_nbArlRR & "       " & vbCrLf
        End If
        If trans_nbficnormesrecus > 0 Or trans_nbficnormesrejetes > 0 Or trans_nbconvtraites > 0 Or trans_nbregrouptraites > 0 Or trans_nbficnormesnontraites > 0 Or trans_nbficenattentedansconv > 0 Then
            res2 = res2 & vbCrLf
            res2 = res2 & "Fichiers de conventions en provenance" & vbCrLf & "des organismes complementaires : " & vbCrLf
            res2 = res2 & vbCrLf
            res2 = res2 & "     Fichiers reçus : " & trans_nbficnormesrecus & "       " & vbCrLf
            res2 = res2 & "     Fichiers non traités : " & trans_nbficnormesnontraites & "       " & vbCrLf
            res2 = res2 & "     Fichiers rejetés (émetteur ou structure invalide) : " & trans_nbficnormesrejetes & "       " & vbCrLf
            res2 = res2 & vbCrLf
            res2 = res2 & "     Fichiers en attente de traitement : " & trans_nbficenattentedansconv & "       " & vbCrLf
            res2 = res2 & "     Fichiers de conventions traités : " & trans_nbconvtraites & "       " & vbCrLf
            res2 = res2 & "     Fichiers de regroupements traités : " & trans_nbregrouptraites & "       " & vbCrLf
        End If

        res2 = res2 & vbCrLf

        ' The summary is shown only when bJeCause is True; otherwise it is built but not
        ' displayed.
        If bJeCause Then MsgBox(res2, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Transmission terminée")

        logfenoption = False
        interface_librairie.montrerLogTransmission("", logfenoption)
        Cursor.Current = Cursors.Default


        Exit Sub

' On the failure path, the last-send date and time, a failure text and dernierenvoiok=0 are
' written to the INI; the normal path above writes none of these three keys.
finpb:
        interface_librairie.montrerMessageAttente(False)

        logfenoption = False
        interface_librairie.montrerLogTransmission("", logfenoption)

        Cursor.Current = Cursors.Default

        ' The timestamp is the current date, a space, then the current time, in their default
        ' string forms.
        resultat = CStr(Today) & " " & TimeOfDay
        tr = WritePrivateProfileString("ParamEnv", "dateheuredernierenvoi", resultat, tcecini)
        resultat = "Impossible d'ouvrir la fenêtre de transmission..."
        tr = WritePrivateProfileString("ParamEnv", "resultatdernierenvoi", resultat, tcecini)

        resultat = "0"
        tr = WritePrivateProfileString("ParamEnv", "dernierenvoiok", resultat, tcecini)

        System.Windows.Forms.Application.DoEvents()

        Exit Sub


    End Sub

End Module

End Namespace
