' Decides once a day whether to launch an automatic transmission, and follows up on sent batches
' that still lack an acknowledgement (ARL). TransmissionAuto checks several INI gates in tcecini,
' stamps the send, and only then calls the send screen. TransVerifBAL builds the mailbox folder
' tree. TransTraiterLotsPraticienSansARL resends, escalates or accepts one sender's pending lots,
' and records each escalation through TransGenererErreurTraitement, which appends rows to
' ERREURS_RSP and counts them in trans_nberreurtrait. With Option Compare Text, string comparisons
' in this file ignore case, including the date match and the InStr type filters.
Option Compare Text

Imports ZenveLio.tripledes_crypto_provider
Imports vb = Microsoft.VisualBasic
Imports ZenveLio.Teleservices.accesbd32
Imports ZenveLio.Teleservices.declare32
Imports ZenveLio.Teleservices.structures_publiques_generales
Imports System.Globalization
Imports System.Reflection
Imports DAO

Namespace ZenveLio
Partial Public Module Transmit

    ''' <summary>
    ''' Sends only when all four gates pass: envoiauto is nonzero, no send is stamped for today, the
    ''' current time is past heureenvoi, and today's weekday flag is nonzero.
    ''' </summary>
    Public Sub TransmissionAuto()
        Dim chaine_lue As String, longueur_chaine_lue As Integer, envoi_auto As Short, envoi_jour As Short
        ' GetPrivateProfileString fills this 255-character buffer and returns the count of
        ' characters written, so every read keeps only Left$ of that count.
        chaine_lue = Space(255)
        'gestion des erreurs
        On Error GoTo erreur_TransmissionAuto

        'lecture du paramétrage d'envoi automatique dans le fichier TCE.INI
        envoi_auto = GetPrivateProfileInt("ParamEnv", "envoiauto", 0, tcecini)
        ' A missing key falls back to 0, so automatic sending is off unless it is explicitly
        ' enabled.
        If envoi_auto = 0 Then
            Exit Sub
        End If

        'si un envoi a déjà été réalisé le même jour on sort de suite
        longueur_chaine_lue = GetPrivateProfileString("ParamEnv", "dateheuredernierenvoi", "", chaine_lue, 255, tcecini)
        ' A length of 0 means no stamp exists yet, so the first run ever skips the same-day check.
        If longueur_chaine_lue > 0 Then
            Dim datedernierenvoi As String
            ' The stamp starts with the dd/MM/yyyy date written below, so its first 10 characters
            ' hold the day of the last send.
            datedernierenvoi = Trim$(Left$(chaine_lue, 10))
            Dim datedujour As String
            ' In a .NET custom format, "/" becomes the current culture's date separator. The write
            ' and this comparison therefore match only under the same culture.
            datedujour = Today.ToString("dd/MM/yyyy")
            If datedernierenvoi = datedujour Then
                Exit Sub
            End If
        End If
        'si on arrive ici c'est qu'on n'a pas encore fait d'envoi dans la journée
        'on lit l'heure de la transmission
        longueur_chaine_lue = GetPrivateProfileString("ParamEnv", "heureenvoi", "23:00", chaine_lue, 255, tcecini)
        ' If the key is missing, the default "23:00" is parsed. Only the time of day is used
        ' later. For example, with heureenvoi "18:30", a run at 18:31 passes the strict > test,
        ' and a run at exactly 18:30:00 does not.
        Dim heuretrans As DateTime = DateTime.ParseExact(Trim$(Left$(chaine_lue, longueur_chaine_lue)), {"HH:mm", "HH:mm:ss"}, Nothing, DateTimeStyles.None)

        'si on a dépassé l'heure de la transmission programmée
        If vb.Now.TimeOfDay > heuretrans.TimeOfDay Then
            'on lit le jour de la semaine
            Dim donneesage As DateTimeFormatInfo = DateTimeFormatInfo.CurrentInfo
            ' The calendar of the current culture supplies the weekday of today.
            Dim cal As Calendar = donneesage.Calendar

            ' GetDayOfWeek numbers Sunday 0 through Saturday 6, so +1 gives 1 to 7. For example,
            ' Wednesday (3) becomes 4 and reads envoimercredi.
            Dim jourSemaine As Integer = cal.GetDayOfWeek(Today) + 1

            ' A missing weekday key reads as 0, which blocks sending on that day.
            Select Case jourSemaine
                Case 1
                    envoi_jour = GetPrivateProfileInt("ParamEnv", "envoidimanche", 0, tcecini)
                Case 2
                    envoi_jour = GetPrivateProfileInt("ParamEnv", "envoilundi", 0, tcecini)
                Case 3
                    envoi_jour = GetPrivateProfileInt("ParamEnv", "envoimardi", 0, tcecini)
                Case 4
                    envoi_jour = GetPrivateProfileInt("ParamEnv", "envoimercredi", 0, tcecini)
                Case 5
                    envoi_jour = GetPrivateProfileInt("ParamEnv", "envoijeudi", 0, tcecini)
                Case 6
                    envoi_jour = GetPrivateProfileInt("ParamEnv", "envoivendredi", 0, tcecini)
                Case 7
                    envoi_jour = GetPrivateProfileInt("ParamEnv", "envoisamedi", 0, tcecini)
            End Select
            'si on a le droit de lancer la transmission automatique aujourd'hui
            If envoi_jour <> 0 Then
                'on enregistre l'heure du dernier envoi
                Dim Tampon As String
                ' TimeOfDay is a Date with an empty date part, so its string form is just the
                ' time. The stamp is written before the launch, so any later call on the same day
                ' stops at the date check, even if this send fails.
                Tampon = Today.ToString("dd/MM/yyyy") & " " & TimeOfDay
                Dim reponse As Integer
                reponse = WritePrivateProfileString("ParamEnv", "dateheuredernierenvoi", Tampon, tcecini)
                ' The result keys are preset to "cancelled" and not-OK before the launch, so they
                ' hold those values unless something later overwrites them.
                Tampon = "Transmission annulée par l'utilisateur..."
                reponse = WritePrivateProfileString("ParamEnv", "resultatdernierenvoi", Tampon, tcecini)
                Tampon = "0"
                reponse = WritePrivateProfileString("ParamEnv", "dernierenvoiok", Tampon, tcecini)


                'on lance la transmission
                On Error Resume Next
                ' Resume Next is in force here, so an error raised by the send call does not reach
                ' the handler. Execution falls through to Exit Sub.
                Call interface_librairie.affiche_envoi_auto()

            End If
        End If
        ' This exit keeps the normal path out of the handler. The handler is empty, so any earlier
        ' error, such as an heureenvoi value not in HH:mm form, ends the routine silently
        ' without sending.
        Exit Sub

        'section de traitement des erreurs
erreur_TransmissionAuto:
    End Sub

    
    ''' <summary>
    ''' Reads five mailbox subfolder names and the base path, each forced to end with "\". It
    ''' creates the base folder, then for every practitioner with both identifier fields it creates
    ''' a subfolder holding the five mailboxes. It has no error handler, so failures propagate to
    ''' the caller.
    ''' </summary>
    Sub TransVerifBAL()
        Dim chaine_lue As String, longueur_chaine_lue As Integer, chemin_bal_in As String
        Dim chemin_bal_out As String, chemin_bal_err As String, chemin_bal_div As String, chemin_bal_conv As String, chemin_bal As String
        Dim chaine_rech As String, db_rech As Recordset, chemin As String
        chaine_lue = Space(255)

        ' The defaults are relative names, because each one is appended after the base and
        ' practitioner path.
        longueur_chaine_lue = GetPrivateProfileString("inbox", "balinpath", "In\", chaine_lue, 255, tcecini)
        chemin_bal_in = Trim(Left(chaine_lue, longueur_chaine_lue))
        ' A trailing "\" is added so the later concatenations form separate folder levels. For
        ' example, "In" becomes "In\".
        If Right(chemin_bal_in, 1) <> "\" Then chemin_bal_in = chemin_bal_in & "\"

        chaine_lue = Space(255)
        longueur_chaine_lue = GetPrivateProfileString("outbox", "baloutpath", "Out\", chaine_lue, 255, tcecini)
        chemin_bal_out = Trim(Left(chaine_lue, longueur_chaine_lue))
        If Right(chemin_bal_out, 1) <> "\" Then chemin_bal_out = chemin_bal_out & "\"

        chaine_lue = Space(255)
        longueur_chaine_lue = GetPrivateProfileString("RSS", "balerrpath", "Err\", chaine_lue, 255, tcecini)
        chemin_bal_err = Trim(Left(chaine_lue, longueur_chaine_lue))
        If Right(chemin_bal_err, 1) <> "\" Then chemin_bal_err = chemin_bal_err & "\"

        chaine_lue = Space(255)
        longueur_chaine_lue = GetPrivateProfileString("RSS", "baldivpath", "Div\", chaine_lue, 255, tcecini)
        chemin_bal_div = Trim(Left(chaine_lue, longueur_chaine_lue))
        If Right(chemin_bal_div, 1) <> "\" Then chemin_bal_div = chemin_bal_div & "\"

        chaine_lue = Space(255)
        longueur_chaine_lue = GetPrivateProfileString("RSS", "balconvpath", "Conv\", chaine_lue, 255, tcecini)
        chemin_bal_conv = Trim(Left(chaine_lue, longueur_chaine_lue))
        If Right(chemin_bal_conv, 1) <> "\" Then chemin_bal_conv = chemin_bal_conv & "\"

        chaine_lue = Space(255)
        ' The base path defaults to an absolute folder. Every practitioner subtree is created
        ' under it.
        longueur_chaine_lue = GetPrivateProfileString("general", "balpath", "C:\TransCAM\BAL\", chaine_lue, 255, tcecini)
        chemin_bal = Trim(Left(chaine_lue, longueur_chaine_lue))
        If Right(chemin_bal, 1) <> "\" Then chemin_bal = chemin_bal & "\"

        ' Folders are created parent first: the base here, then for each practitioner its own
        ' folder, then that folder's five children.
        TransCreeBAL(chemin_bal)

        'on regarde si on doit créer une sous-arborescence (basée sur le numéro et la clé finess) de boîte aux lettres
        db_rech = bdd.OpenRecordset("select * from praticien where noidentfac is not null and cleidentfac is not null", RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        While Not db_rech.EOF
            chemin = TransCheminBAL(db_rech.Fields("noidentfac").Value & db_rech.Fields("cleidentfac").Value, "T")
            chaine_rech = TransCheminBAL(db_rech.Fields("noidentfac").Value & db_rech.Fields("cleidentfac").Value, "A")
            TransCreeBAL(chemin_bal & chemin)
            TransCreeBAL(chemin_bal & chemin & chemin_bal_in)
            TransCreeBAL(chemin_bal & chemin & chemin_bal_out)
            TransCreeBAL(chemin_bal & chemin & chemin_bal_err)
            TransCreeBAL(chemin_bal & chemin & chemin_bal_div)
            TransCreeBAL(chemin_bal & chemin & chemin_bal_conv)

            db_rech.MoveNext()
        End While
        db_rech.Close()
        db_rech = Nothing

    End Sub

    ''' <summary>
    ''' Returns -1 on success and 0 after any error. Selected lots are resent, escalated to manual
    ''' handling, or marked as acknowledged. Lots with an unexpired provisional ARL, or with a
    ''' provisional ARL but no date, are left unchanged.
    ''' </summary>
    Public Function TransTraiterLotsPraticienSansARL(ByRef noPrat As String) As Short
        On Error GoTo ErrorHandler
        Dim dateEnvoiMax As DateTime
        Dim dateNow As DateTime

        Dim DelaiapresARLprov As Short
        Dim Curr_Lot As Recordset = Nothing
        Dim CurrCtrl As Recordset = Nothing
        Dim sSql As String
        Dim sMessErr As String

        'renvoi systématique des lots envoyés mais non ARLés à X jours
        dateNow = vb.Now
        'récupération du paramétrage du service caisse
        dateEnvoiMax = vb.DateAdd(DateInterval.Day, -iDelaiRetransSiPasARL, dateNow)
        'récupération du délai d'attente d'ARL si arl provisoire
        'ce délai est configurable dans tce.ini
        DelaiapresARLprov = GetPrivateProfileInt("ParamEnv", "DelaiARLProvisoire", 15, tcecini)
        ' The INI value is accepted only from 2 to 30 days. For example, 1 or 45 becomes 15, while
        ' 30 is kept.
        If DelaiapresARLprov < 2 Or DelaiapresARLprov > 30 Then
            'hors plage admissible --> délai d'attente à 15j
            DelaiapresARLprov = 15
        End If
        Dim DateNowDlg As String
        ' Jet date literals between # are read month/day/year. The invariant culture keeps this
        ' order and separator independent of the machine's culture.
        DateNowDlg = dateEnvoiMax.ToString("M/d/yyyy HH:mm:ss", CultureInfo.InvariantCulture)

        'chaine envoi automatique
        sSql = "SELECT DISTINCTROW ENVOI_LOT.ENV_CODE, " & _
        "ENVOI_LOT.ENV_ARL_NO_LOT, " & _
        "ENVOI_LOT.ENV_ARL_PROV," & _
        "ENVOI_LOT.ENV_DATE_ARL_PROV, " & _
        "ENVOI_LOT.ENV_ACCEPTE, " & _
        "ENVOI_LOT.ENV_DATE_ARL, " & _
        "ENVOI_LOT.ENV_DATE_RECEPT_ARL, " & _
        "ENVOI_LOT.ENV_ETAT, " & _
        "ENVOI_LOT.NB_TRANS " & _
        "FROM ENVOI_LOT " & _
        "WHERE ((ENVOI_LOT.ENV_ETAT=3 OR ENVOI_LOT.ENV_ETAT=5 OR " & _
        "(ENVOI_LOT.ENV_ETAT=4 AND ENVOI_LOT.ENV_ACCEPTE = FALSE AND ENVOI_LOT.NB_TRANS >= " & iNbMaxTransLot & "))" & _
        " AND ((ENVOI_LOT.ENV_DATE_ENVOI)<=#" & DateNowDlg & "#)" & _
        " AND ((ENVOI_LOT.ENV_NO_EMETTEUR)='" & Replace(noPrat, "'", "''") & "'));"

        Curr_Lot = base_envoi.OpenRecordset(sSql, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        While Curr_Lot.EOF = False
            Dim sTypeFSE As String
            Dim sRemarque As String
            ' Only the first stockage_DES row of the lot decides its type.
            CurrCtrl = base_envoi.OpenRecordset("select SDES_TYPE_FSE from stockage_DES where SDES_NO_LOT = " & Curr_Lot.Fields.Item("ENV_CODE").Value, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            ' A lot with no stockage_DES row is treated as type "E".
            If CurrCtrl.EOF = True Then
                sTypeFSE = "E"
            Else
                sTypeFSE = CurrCtrl.Fields.Item("SDES_TYPE_FSE").Value
            End If
            ' Closed before branching, because CurrCtrl is reopened in the acknowledgement branch
            ' and closed again by the error handler.
            CurrCtrl.Close()

            'on ne traite que les FSE ou les DRE/DES traduites
            'celles-ci ont un arl provisoire ou non
            If UCase(sTypeFSE) = "E" Or UCase(sTypeFSE) = "S" Or Curr_Lot.Fields.Item("ENV_ARL_NO_LOT").Value = 0 Then
                ' This branch is reached for E or S lots, or for lots whose ENV_ARL_NO_LOT is 0. A
                ' state-4 lot that arrives here always has NB_TRANS at or above the maximum, so it
                ' is always escalated. For example, with iNbMaxTransLot 3 and NB_TRANS 3, the lot
                ' goes to manual handling.
                If NullDonneZero(Curr_Lot.Fields.Item("NB_TRANS")) >= iNbMaxTransLot Then
                    Curr_Lot.Edit()
                    Curr_Lot.Fields.Item("ENV_ETAT").Value = structures_publiques_fse.EtatLot.ETATLOT_ATRAITERMANUELLEMENT
                    TransRefuserFSELot(Curr_Lot.Fields.Item("ENV_CODE").Value)
                    Curr_Lot.Update(UpdateTypeEnum.dbUpdateRegular, False)
                    sRemarque = "Vérifiez que votre caisse a bien reçu ce lot. Si ce n'est pas le cas, vous devez envoyer à votre caisse un duplicata papier des factures contenues dans ce lot."
                    ' sujet_message is left empty, so TransGenererErreurTraitement writes a single
                    ' generic row for this lot.
                    TransGenererErreurTraitement(0, Curr_Lot.Fields.Item("ENV_CODE").Value, "Ce lot n'a toujours pas reçu d'ARL positif après " & NullDonneZero(Curr_Lot.Fields.Item("NB_TRANS")) & " transmissions.", sRemarque, DBNull.Value, DBNull.Value, DBNull.Value)
                Else
                    If Curr_Lot.Fields.Item("ENV_ARL_PROV").Value = True Then
                        If Not (IsDBNull(Curr_Lot.Fields.Item("ENV_DATE_ARL_PROV").Value)) Then
                            ' With a 15-day delay, a provisional ARL received 16 days ago
                            ' escalates the lot. One received 10 days ago leaves the lot for a
                            ' later run.
                            If vb.DateAdd(DateInterval.Day, DelaiapresARLprov, CDate(Curr_Lot.Fields.Item("ENV_DATE_ARL_PROV").Value)) < vb.Now Then
                                sRemarque = "Vérifiez que votre caisse a bien reçu ce lot. Si ce n'est pas le cas, vous devez envoyer à votre caisse un duplicata papier des factures contenues dans ce lot."
                                TransGenererErreurTraitement(0, Curr_Lot.Fields.Item("ENV_CODE").Value, "Ce lot n'a pas reçu d'ARL dans les " & DelaiapresARLprov & " jours qui ont suivi la réception d'un ARL provisoire", sRemarque, DBNull.Value, DBNull.Value, DBNull.Value)
                                Curr_Lot.Edit()
                                Curr_Lot.Fields.Item("ENV_ETAT").Value = structures_publiques_fse.EtatLot.ETATLOT_ATRAITERMANUELLEMENT
                                TransRefuserFSELot(Curr_Lot.Fields.Item("ENV_CODE").Value)
                                Curr_Lot.Update(UpdateTypeEnum.dbUpdateRegular, False)
                            End If
                        End If
                    Else
                        ' A lot with no provisional ARL goes back to the send queue.
                        ' trans_nblotsssarl counts these requeued lots.
                        Curr_Lot.Edit()
                        Curr_Lot.Fields.Item("ENV_ETAT").Value = structures_publiques_fse.EtatLot.ETATLOT_AENVOYER
                        trans_nblotsssarl = trans_nblotsssarl + 1
                        Curr_Lot.Update(UpdateTypeEnum.dbUpdateRegular, False)

                    End If
                End If
            Else
                ' This branch handles lots that are neither E nor S and have a nonzero
                ' ENV_ARL_NO_LOT. They are marked acknowledged and accepted today, and every
                ' stockage_DES row of the lot is marked the same way before the lot's own Update.
                Curr_Lot.Edit()
                Curr_Lot.Fields.Item("ENV_ETAT").Value = structures_publiques_fse.EtatLot.ETATLOT_ARLRECU
                Curr_Lot.Fields.Item("ENV_DATE_ARL").Value = Today
                Curr_Lot.Fields.Item("ENV_DATE_RECEPT_ARL").Value = vb.Now
                Curr_Lot.Fields.Item("ENV_ACCEPTE").Value = True
                sMessErr = "SELECT DISTINCTROW stockage_DES.SDES_ARL, " & _
                        "stockage_DES.SDES_DATE_ARL, " & _
                        "stockage_DES.SDES_ACCEPTEE, stockage_DES.SDES_NO_LOT " & _
                        "From stockage_DES " & _
                        "WHERE (((stockage_DES.SDES_NO_LOT)=" & Curr_Lot.Fields.Item("ENV_CODE").Value & "));"

                CurrCtrl = base_envoi.OpenRecordset(sMessErr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

                While CurrCtrl.EOF = False
                    CurrCtrl.Edit()
                    CurrCtrl.Fields.Item("SDES_ARL").Value = True
                    CurrCtrl.Fields.Item("SDES_DATE_ARL").Value = Today
                    CurrCtrl.Fields.Item("SDES_ACCEPTEE").Value = True
                    CurrCtrl.Update(UpdateTypeEnum.dbUpdateRegular, False)
                    CurrCtrl.MoveNext()
                End While
                Curr_Lot.Update(UpdateTypeEnum.dbUpdateRegular, False)
                CurrCtrl.Close()
            End If

            Curr_Lot.MoveNext()
        End While
        Curr_Lot.Close()
        ' The Return comes before the label, so the handler runs only after an error.
        Return (-1)
ErrorHandler:
        Call erreur("Erreur dans la fonction TransTraiterLotsPraticienSansARL")
        ' CurrCtrl may already be closed at this point. FermerRecordset tolerates that case.
        FermerRecordset(CurrCtrl)
        FermerRecordset(Curr_Lot)

        Return (0)

    End Function

    ''' <summary>
    ''' Does nothing for Nothing, and discards any exception from Close, such as closing an already
    ''' closed recordset. This lets error paths close recordsets whatever their state.
    ''' </summary>
    Friend Sub FermerRecordset(ByVal rs As Recordset)
        If rs Is Nothing Then Exit Sub
        Try
            rs.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads key msg_&lt;noPrat&gt; from ParamEnv. If the message is empty and renvoyerdefaut is
    ''' True, it returns the application name followed by the major and minor versions as two digits
    ''' and the revision as five digits. For example, version 3.1 with revision 42 gives
    ''' "&lt;name&gt; 03 01 00042". Any error returns "".
    ''' </summary>
    Function TransLireMessagePraticien(ByRef noPrat As String, ByRef renvoyerdefaut As Boolean) As String

        On Error GoTo erreur_lecture_message

        Dim message As String = Space(50)
        ' The 50-character buffer limits the message. GetPrivateProfileString counts the
        ' terminating null within that size.
        Dim longueur As Integer = GetPrivateProfileString("ParamEnv", "msg_" & noPrat, "", message, 50, tcecini)
        message = Trim$(Left$(message, longueur))
        If (Len(message) = 0 And renvoyerdefaut = True) Then
            Return nomApplication & " " & My.Application.Info.Version.Major.ToString("00") & " " & My.Application.Info.Version.Minor.ToString("00") & " " & My.Application.Info.Version.Revision.ToString("00000")
        Else
            Return message
        End If

erreur_lecture_message:
        Return ""
    End Function

    'function pour générer une ligne de message d'erreur de traitement
    Function TransGenererErreurTraitement(ByVal nofse As Integer, ByVal NoLot As Integer, _
    ByVal libelle As String, ByVal remarques As String, ByVal codebal As Object, ByVal nomfichier As Object, ByRef cheminfichier As Object, Optional ByVal sujet_message As String = "" _
    , Optional ByVal typeLotFSE As String = "", Optional ByVal typeLotDRE As String = "")

        'Paramètre envoyés
        'nofse : Numéro de la facture concernée par cette erreur s'il s'agit d'une DRE/DES
        'noLot = Numéro de lot concerné par cette erreur
        'libellé= libellé de l'erreur

        Dim db_err As Recordset, rslot_rech As Recordset, realiseLigneCoate As Boolean = False
        'gestion des erreurs
        On Error Resume Next

        ' On Error Resume Next means any failing step is skipped, and the function still returns
        ' True. typeLotFSE is trimmed so padding does not break the InStr filter.
        typeLotFSE = Trim(typeLotFSE) 'on enlève les espaces sur le paramètre

        'ouverture du fichier des erreurs de traitements
        db_err = base_envoi.OpenRecordset("select * from ERREURS_RSP", RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' A non-blank subject writes one row per matching lot. Otherwise, a single row is built
        ' from nofse and NoLot.
        If Not (IsNothing(sujet_message)) Then 'Erreur concernant tout ou partie des FSE
            If Trim(sujet_message) <> "" Then
                'Récupérer le code lot et construire les erreurs concernant chaque FSE

                If NoLot = 0 Then
                    ' When NoLot is 0, every lot carrying that subject is used. Otherwise, the
                    ' search is narrowed to that one lot.
                    rslot_rech = base_envoi.OpenRecordset("select * from envoi_lot where env_rss_sujet = '" & Replace(sujet_message, "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                Else
                    rslot_rech = base_envoi.OpenRecordset("select * from envoi_lot where env_rss_sujet = '" & Replace(sujet_message, "'", "''") & "' and ENV_CODE = " & NoLot, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                End If

                While rslot_rech.EOF = False
                    Dim ajoutLigne As Boolean = False

                    ' A positive ENV_ARL_NO_LOT applies the FSE type filter, otherwise the DRE
                    ' one. An empty filter accepts every lot. Otherwise, the lot's type must occur
                    ' in the filter string. For example, filter "XY" accepts type "Y".
                    If rslot_rech.Fields("ENV_ARL_NO_LOT").Value > 0 Then
                        If Len(typeLotFSE) = 0 Or (Len(typeLotFSE) > 0 And InStr(typeLotFSE, TransRecupTypeLot(rslot_rech.Fields("ENV_CODE").Value)) <> 0) Then
                            ajoutLigne = True
                        End If
                    Else
                        If Len(typeLotDRE) = 0 Or (Len(typeLotDRE) > 0 And InStr(typeLotDRE, TransRecupTypeLot(rslot_rech.Fields("ENV_CODE").Value)) <> 0) Then
                            ajoutLigne = True
                        End If
                    End If

                    If ajoutLigne = True Then
                        db_err.AddNew()
                        db_err.Fields("ERSP_DATE_RSP").Value = CStr(Date.Today) & " " & CStr(TimeOfDay)
                        db_err.Fields("ERSP_NO_FSE").Value = 0
                        db_err.Fields("ERSP_NO_LOT").Value = rslot_rech.Fields("ENV_CODE").Value

                        ' The transmitted lot number is ENV_ARL_NO_LOT, or ENV_ARL_NO_LOT_DRE when
                        ' that value is 0.
                        If NullDonneZero(rslot_rech.Fields("ENV_ARL_NO_LOT")) = 0 Then
                            db_err.Fields("ERSP_NO_LOT_TRANS").Value = rslot_rech.Fields("ENV_ARL_NO_LOT_DRE").Value
                        Else
                            db_err.Fields("ERSP_NO_LOT_TRANS").Value = rslot_rech.Fields("ENV_ARL_NO_LOT").Value
                        End If

                        ' The label is cut to 100 characters and the file name and path to 255.
                        ' The remarks are stored in full.
                        db_err.Fields("ERSP_LIBELLE").Value = Left(libelle, 100)
                        db_err.Fields("ERSP_REMARQUES").Value = remarques

                        db_err.Fields("ERSP_CODEBAL").Value = codebal
                        db_err.Fields("ERSP_NOM_FICHIER").Value = Left$(nomfichier, 255)
                        db_err.Fields("ERSP_CHEMIN_FICHIER").Value = Left$(setCheminFinalFichier(cheminfichier), 255)
                        db_err.Update(UpdateTypeEnum.dbUpdateRegular, False)
                        ' trans_nberreurtrait counts every error row written, in both paths.
                        trans_nberreurtrait = trans_nberreurtrait + 1
                    End If

                    ' This is set for each lot found, even when the filter skipped it. A subject
                    ' whose lots are all filtered out therefore writes no row at all.
                    realiseLigneCoate = True
                    rslot_rech.MoveNext()
                End While
            End If
        End If

        ' The fallback runs when the subject is blank or no lot carries it.
        If realiseLigneCoate = False Then
            db_err.AddNew()
            db_err.Fields("ERSP_DATE_RSP").Value = CStr(Date.Today) & " " & CStr(TimeOfDay)

            db_err.Fields("ERSP_NO_FSE").Value = nofse
            db_err.Fields("ERSP_NO_LOT").Value = NoLot

            If NoLot <> 0 Then
                ' Any recordset left from the subject path is closed before the variable is
                ' reused.
                If Not rslot_rech Is Nothing Then rslot_rech.Close()
                rslot_rech = base_envoi.OpenRecordset("select * from envoi_lot where env_code = " & NoLot, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rslot_rech.EOF = False Then
                    If NullDonneZero(rslot_rech.Fields("ENV_ARL_NO_LOT")) = 0 Then
                        db_err.Fields("ERSP_NO_LOT_TRANS").Value = rslot_rech.Fields("ENV_ARL_NO_LOT_DRE").Value
                    Else
                        db_err.Fields("ERSP_NO_LOT_TRANS").Value = rslot_rech.Fields("ENV_ARL_NO_LOT").Value
                    End If
                End If
            End If


            db_err.Fields("ERSP_LIBELLE").Value = Left(libelle, 100)
            db_err.Fields("ERSP_REMARQUES").Value = remarques

            db_err.Fields("ERSP_CODEBAL").Value = codebal

            ' DBNull is stored as a null instead of going through Left$.
            If nomfichier Is DBNull.Value Then
                db_err.Fields("ERSP_NOM_FICHIER").Value = nomfichier
            Else
                db_err.Fields("ERSP_NOM_FICHIER").Value = Left$(nomfichier, 255)
            End If

            ' A DBNull path still passes through setCheminFinalFichier, but its result is not
            ' truncated.
            If cheminfichier Is DBNull.Value Then
                db_err.Fields("ERSP_CHEMIN_FICHIER").Value = (setCheminFinalFichier(cheminfichier))
            Else
                db_err.Fields("ERSP_CHEMIN_FICHIER").Value = Left$(setCheminFinalFichier(cheminfichier), 255)
            End If

            db_err.Update(UpdateTypeEnum.dbUpdateRegular, False)
            trans_nberreurtrait = trans_nberreurtrait + 1
        End If

        db_err.Close()
        If Not rslot_rech Is Nothing Then rslot_rech.Close()
        ' The function is declared without a type, so it returns an Object. It returns True
        ' whether or not any row was written.
        Return True
    End Function

End Module
End Namespace
