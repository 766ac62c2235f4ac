' Builds the outgoing lot files in the send mailboxes (BAL), saves the result of the last send in
' the tcecini settings file, and processes the notification and service files found in each
' account's error folder. TransGenerationFichiers walks the ready ENVOI_LOT rows in grouping
' order. It writes one text file per group, or a single file when the single-file option is on,
' through file channel 1, and marks the lots and their stored FSE as sent.
' TransTraiterTousANRetService_BALerr lists the account folders under the BAL path and passes each
' file in their temporary error subfolder to TransTraiterUnANRouService_BALerr. That function
' chooses the handling by the file name prefix inside a DAO transaction and logs each handled file
' in RECEPTION_ARL. Option Compare Text makes the string comparisons below case-insensitive.
Option Compare Text
Imports System.IO
Imports System.Windows.Forms
Imports Teleservices

Namespace ZenveLio
    Partial Public Module Transmit

        'Variables stockant des informations pour la page des résultats de transmission

        Public Function TransGenerationFichiers(ByVal bJeCause As Short) As Short
            Dim N_index As Integer                  ' n° de la boite en cours de traitement
            ' Collects the SDES_CODE of each stored FSE of type G or S, across all lots sent in
            ' this run; if it is not empty at the end, the user is offered the accompanying slip
            ' printout.
            Dim listeFSEDegradees As New List(Of Integer)

            Dim cheminFichier As String = "" ' Chemin complet du fichier
            Dim LeFichier As String = ""  'Nom du fichier
            Dim bal_path As String = ""                  ' stocke le répertoire de la BAL
            Dim dateEnvoi As String = ""
            Dim type_facture As String = "" ' le type de facture
            ' Holds the uppercased ENV_REGROUP_FIC of the previous lot; once it is non-empty, file
            ' channel 1 is open and must be closed with its trailer line.
            Dim FicherePrecedent As String = ""

            Cursor.Current = Cursors.WaitCursor
            'Erreur sur fichier OUT BAL ou sur commit en base
            Try
                ' Jet SQL reads date literals between # signs as month/day/year, so the date is
                ' formatted with the invariant culture; day 5 of month 3 gives 03/05/yyyy whatever
                ' the machine's regional settings.
                dateEnvoi = Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                Dim info_bloc As Structures_publiques_services.SSVBloc                ' sert a récupérer dans le champ Bloc les informations nécessaires des fiches FSE
                'sélection des enregistrements
                Dim szSQL As String = " SELECT DISTINCTROW ENVOI_LOT.* From ENVOI_LOT " & "Where (ENVOI_LOT.ENV_ETAT = 1 AND " & "(ENVOI_LOT.ENV_DATE_LOT IS NULL OR ENVOI_LOT.ENV_DATE_LOT <= #" & dateEnvoi & "#)) " & "ORDER BY ENVOI_LOT.ENV_REGROUP_FIC, ENVOI_LOT.ENV_CODE;"

                ' Only lots with ENV_ETAT = 1 whose ENV_DATE_LOT is empty or not after today are
                ' selected. Ordering by ENV_REGROUP_FIC keeps the lots of one group next to each
                ' other, which the file switching below relies on, and ENV_CODE fixes their order
                ' inside a file.
                Dim env_lot As DAO.Recordset = base_envoi.OpenRecordset(szSQL, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                FicherePrecedent = ""
                Dim cheminFichierEntete As String = ""
                Dim nomFichierPrecedent As String = ""
                Dim retourNotif As String = ""  'Notification de remise accusée
                Dim regroupement_fichiers_l As Boolean = False
                Dim fichier_met As Boolean = False
                ' When this is True, only the first lot opens a file (fichier_met guards it) and
                ' each later lot is appended to it whatever its group; otherwise a new file starts
                ' at each change of ENV_REGROUP_FIC.
                regroupement_fichiers_l = ssvfse.utiliserFichierUnique()

                'REGROUPEMENT DE TOUS LES FICHIERS PRETS
                While env_lot.EOF = False
                    ' The invoice type decides both the header built by generationEntetes and
                    ' whether the acknowledgement numbers are stored on the lot.
                    type_facture = NullDonneVide(env_lot.Fields("ENV_TYPE_FACTURE"))

                    'pour chaque fichier, on sauvegarde le lot dans le fichier uniquement en cas de fichiers différents (regroupement de fichier)
                    If (Not regroupement_fichiers_l And FicherePrecedent <> UCase(env_lot.Fields("ENV_REGROUP_FIC").Value)) Or (regroupement_fichiers_l And Not fichier_met) Then
                        ' The previous file is finished first: the trailer text obtained for it is
                        ' printed as its last line before the channel is released, so channel 1
                        ' can be reused for the next group.
                        If Len(FicherePrecedent) > 0 Then
                            'fermeture du fichier texte dans la BAL
                            Print(1, nomFichierPrecedent)
                            FileClose(1)
                        End If
                        'sauvegarde du lot sur disque et dans la base
                        cheminFichierEntete = ""
                        nomFichierPrecedent = ""
                        'chemin de la BAL selon le regroupement
                        bal_path = TransGetBALPath(env_lot.Fields("ENV_REGROUP_FIC").Value, N_index)

                        ' Characters 19 and 20 of the grouping key go to GetBALFile with the
                        ' mailbox path and N_index; a key shorter than 19 characters gives an
                        ' empty string here.
                        LeFichier = GetBALFile(bal_path, N_index, Mid(env_lot.Fields("ENV_REGROUP_FIC").Value, 19, 2))
                        cheminFichier = bal_path & LeFichier

                        ' A False result ends the run with 0 before channel 1 is reopened; lots
                        ' handled earlier in the loop keep the state they were given.
                        If generationEntetes(type_facture, env_lot, LeFichier, retourNotif, cheminFichierEntete, nomFichierPrecedent, regroupement_fichiers_l) Then

                            FicherePrecedent = ""
                            ' Output mode creates the file or empties an existing one; the header
                            ' is written as its first line, before any lot summary.
                            FileOpen(1, cheminFichier, OpenMode.Output)
                            Print(1, cheminFichierEntete)
                        Else
                            env_lot.Close()
                            env_lot = Nothing
                            Cursor.Current = Cursors.Default
                            TransGenerationFichiers = 0
                            Exit Function
                        End If
                        ' Set at each file opening but read only in single-file mode, where it
                        ' stops any further file from being opened.
                        fichier_met = True
                    End If

                    'Indique si l'on change de fichier ou non
                    FicherePrecedent = UCase(env_lot.Fields("ENV_REGROUP_FIC").Value)

                    ' The lot identifier block is parsed first; its field at index 3 supplies the
                    ' second destination number stored below.
                    info_bloc = InterfaceSSV.SSVBuffer2Bloc(CStr(env_lot.Fields("ENV_IDENT_LOT").Value))

                    ' The lot row stays in edit mode across the inner loop, so ENV_FSE_MAJ set
                    ' there is saved by the single Update after it, together with the state,
                    ' mailbox and file name.
                    env_lot.Edit()
                    env_lot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ENVOIEC
                    env_lot.Fields("ENV_BAL").Value = bal_path
                    env_lot.Fields("ENV_FICHIER").Value = LeFichier
                    If type_facture <> "2" Then
                        ' For each invoice type except "2", the text from the seventh character on
                        ' is kept, e.g. Mid("123456ABC", 7) gives "ABC"; retourNotif is set only
                        ' when a file is opened, so all lots of one file share it.
                        env_lot.Fields("ENV_ARL_NO_DEST").Value = Mid(retourNotif, 7)
                        env_lot.Fields("ENV_ARL_NO_DEST_2").Value = Mid(info_bloc.Fields(3), 7)
                    End If
                    'mise à jour dans la table stockage des fse qui font partie de ce lot que la fse a été transmise
                    Dim szSQL_SDES As String = "SELECT DISTINCTROW stockage_DES.SDES_TRANSMISE, stockage_DES.SDES_CODE, stockage_DES.SDES_DATE_TRANS, stockage_DES.SDES_TYPE_FSE From stockage_DES " & _
                    "WHERE (((stockage_DES.SDES_NO_LOT)=" & env_lot.Fields("ENV_CODE").Value & "));"
                    ' The stored FSE of this lot are matched by SDES_NO_LOT = ENV_CODE, with the
                    ' code concatenated into the SQL as a number, without quotes.
                    Dim sdes_lot As DAO.Recordset = base_envoi.OpenRecordset(szSQL_SDES, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    While sdes_lot.EOF = False

                        If fonctionsCommunes.videsinull(sdes_lot.Fields("SDES_TYPE_FSE")) = "G" Or fonctionsCommunes.videsinull(sdes_lot.Fields("SDES_TYPE_FSE")) = "S" Then
                            listeFSEDegradees.Add(sdes_lot.Fields("SDES_CODE").Value)
                        End If
                        ' Set only when the lot has at least one stored FSE row; a lot without any
                        ' keeps the flag's previous value.
                        env_lot.Fields("ENV_FSE_MAJ").Value = True 'permet de savoir si la table stockage des fse est à jour pour ce lot

                        sdes_lot.Edit()

                        sdes_lot.Fields("SDES_TRANSMISE").Value = True
                        ' The transmission date copied to each FSE is the lot's ENV_DATE_ENVOI as
                        ' read from the row being edited, not the current date.
                        sdes_lot.Fields("SDES_DATE_TRANS").Value = env_lot.Fields("ENV_DATE_ENVOI").Value
                        sdes_lot.Update(1)
                        sdes_lot.MoveNext()

                    End While
                    sdes_lot.Close()
                    sdes_lot = Nothing

                    ' Saves the lot edit begun before the inner loop; the summary block is then
                    ' read from the same current row before MoveNext.
                    env_lot.Update(1)
                    'écriture du résumé dans le fichier texte
                    info_bloc = InterfaceSSV.SSVBuffer2Bloc(env_lot.Fields("ENV_BLOC").Value)
                    ' Only field 0 of the ENV_BLOC block is written, one line per lot, between the
                    ' header and the trailer.
                    Print(1, info_bloc.Fields(0))
                    env_lot.MoveNext()
                End While

                'fermeture du dernier fichier
                If Len(FicherePrecedent) > 0 Then
                    ' The last open file gets its trailer and is closed; when no lot was ready,
                    ' FicherePrecedent stays empty and no file is touched.
                    Print(1, nomFichierPrecedent)
                    FileClose(1)
                End If

                Cursor.Current = Cursors.Default

                env_lot.Close()
                env_lot = Nothing

                'permet de savoir si une fse qui a été transmise a été dégradée (fse sans image ou papier)
                If listeFSEDegradees.Count > 0 Then
                    'gestion de l'impression des bordereaux irisés
                    If MessageBox.Show("Il existe des FSE dégradées, dans les FSE en cours de transmission" & vbCrLf & "Voulez vous imprimer le bordereau d'accompagnement ?", "Bordereaux d'accompagnements", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        ' Printing comes only after the files are closed and the recordset
                        ' released, and only on a Yes answer; the list holds codes from every lot
                        ' of the run.
                        imprimerbordereauirisSimple(listeFSEDegradees)
                    End If
                End If

                ' -1 reports success and 0 failure, the same convention the two functions below
                ' use.
                TransGenerationFichiers = -1
                Exit Function
            Catch ex As Exception
                ' Any exception from the file, DAO or block parsing is reported through erreur
                ' with its stack trace, and the result becomes 0.
                erreur("Erreur dans la fonction TransGenerationFichiers : " & ex.Message & vbCrLf & ex.StackTrace)
                Cursor.Current = Cursors.Default
                TransGenerationFichiers = 0
            End Try
            ' Reached only after an exception, since the success path exits earlier; it closes
            ' channel 1 if it was left open, and any error from the close itself is ignored.
            Try
                FileClose(1)
            Catch ex As Exception
            End Try
        End Function

        ''' <summary>
        ''' Overwrites three keys of section ParamEnv in tcecini: the current date and time, the
        ''' trimmed ResultatTransec text and ResultatTransecInt.
        ''' </summary>
        Public Sub TransEcrireResultat()
            Dim msg As String
            Dim lng As Integer
            ' Date and time are converted with the current culture's defaults, so the stored text
            ' follows the regional settings.
            msg = Today & " " & TimeOfDay
            lng = WritePrivateProfileString("ParamEnv", "dateheuredernierenvoi", msg, tcecini)
            msg = Trim(ResultatTransec)
            lng = WritePrivateProfileString("ParamEnv", "resultatdernierenvoi", msg, tcecini)
            msg = Trim(CStr(ResultatTransecInt))
            lng = WritePrivateProfileString("ParamEnv", "dernierenvoiok", msg, tcecini)
        End Sub

        ''' <summary>
        ''' Returns -1 when every file in every account's error subfolder was handled, and 0 as soon
        ''' as one handler fails or a runtime error occurs.
        ''' </summary>
        Public Function TransTraiterTousANRetService_BALerr(ByVal AppelAvantEnvoi As Boolean) As Short
            On Error GoTo erreur
            Dim n As Integer
            ' Fixed 255-character buffer for GetPrivateProfileString; the returned length lng
            ' tells how many of its characters are valid.
            Dim Sbuffer As String = Space(255)
            Dim lng As Integer
            Dim BALpath As String = "" 'Path des BALs d'envois
            Dim ERRpath As String = "" 'Path des BALs de réception
            Dim tablCptes() As String = Nothing
            Dim cpt As Integer
            Dim nbcptes As Short
            Dim nomfich As String = ""
            Dim TmpFich As String = ""
            Cursor.Current = Cursors.WaitCursor
            cpt = 0
            ' puis on lit sa BAL d'envois pour voir s'il y a un fichier à prendre en ARL
            lng = GetPrivateProfileString("general", "balpath", "C:\TransCAM\BAL\", Sbuffer, 255, tcecini)
            ' Left(Sbuffer, lng) drops the padding; the default path applies when the key is
            ' absent, and a trailing backslash is added if missing.
            BALpath = Trim(Left(Sbuffer, lng))
            If Right(BALpath, 1) <> "\" Then BALpath = BALpath + "\"
            lng = GetPrivateProfileString("RSS", "balerrpath", "Err\", Sbuffer, 255, tcecini)
            ERRpath = Trim(Left(Sbuffer, lng))
            ' Both forms of the setting give the same folder name: "Err" gives "ErrTMP\", and
            ' "Err\" loses its backslash and also gives "ErrTMP\". The result is relative to each
            ' account folder.
            If Right(ERRpath, 1) <> "\" Then
                ERRpath = ERRpath & "TMP\"
            Else
                ERRpath = Left(ERRpath, ERRpath.Length - 1) & "TMP\"
            End If
            nbcptes = 0
            ' Dir with the Directory attribute also returns plain files, and Dir() keeps a single
            ' listing at a time, so all names are gathered first into a 1-based array (index 0
            ' unused) before any other Dir call.
            nomfich = Dir(BALpath & "*.*", FileAttribute.Directory)
            Do While Len(nomfich) > 0
                ' Skips "." and ".." and any other name starting with a dot.
                If Left(nomfich, 1) <> "." Then
                    nbcptes = CShort(nbcptes + 1)
                    ReDim Preserve tablCptes(nbcptes)
                    tablCptes(nbcptes) = nomfich
                End If
                nomfich = Dir()
            Loop

            For n = 1 To nbcptes
                ' Entries without the error subfolder, including plain files picked up above, are
                ' blanked rather than removed, so the indexes still run from 1 to nbcptes.
                If Dir(BALpath & tablCptes(n) & "\" & ERRpath, FileAttribute.Directory) = "" Then
                    tablCptes(n) = ""
                End If
            Next n
            For n = 1 To nbcptes
                If Len(tablCptes(n)) > 0 Then
                    TmpFich = Dir(BALpath & tablCptes(n) & "\" & ERRpath & "*.*", FileAttribute.Normal)
                    Do While Len(TmpFich) > 0
                        ' Each file is passed with its name, its account folder name and its full
                        ' path; the first file whose handler does not return -1 (vbTrue) stops the
                        ' whole scan with 0, and later files wait for another call.
                        If Not TransTraiterUnANRouService_BALerr(TmpFich, tablCptes(n), BALpath & tablCptes(n) & "\" & ERRpath & TmpFich) = vbTrue Then
                            Cursor.Current = Cursors.Default
                            TransTraiterTousANRetService_BALerr = 0
                            Exit Function
                        End If
                        Cursor.Current = Cursors.WaitCursor
                        TmpFich = Dir()
                    Loop
                End If
            Next n
            Cursor.Current = Cursors.Default
            TransTraiterTousANRetService_BALerr = -1
            Exit Function
' Any runtime error jumps here and returns 0.
erreur:
            TransTraiterTousANRetService_BALerr = 0
        End Function

        ''' <summary>
        ''' A file name already logged for the same account is moved out of the TMP folder.
        ''' Otherwise its three-letter prefix selects the handling and the file is logged in
        ''' RECEPTION_ARL, all inside one DAO transaction.
        ''' </summary>
        Public Function TransTraiterUnANRouService_BALerr(ByRef pNotif As String, ByRef pCodeBal As String, ByRef pFile As String) As Short
            Dim rec As DAO.Recordset
            Dim TestDoc As String = ""
            Dim lng As Integer
            Dim Sbuffer As String = Space(255)
            Dim NumeroRSS As String = ""
            Dim lot_en_cours As DAO.Recordset
            Dim MSG_Renamed As String = ""
            Dim MsgTitle As String = ""
            Dim InReplyTo As String = ""
            Dim transEnCours As Boolean = False
            On Error GoTo TraiterANRetBAL3err
            ' Quotes are doubled so that names containing an apostrophe stay valid inside the SQL
            ' literals.
            TestDoc = "SELECT * From RECEPTION_ARL WHERE (((RECEPTION_ARL.REC_CODEBAL)='" & Replace(pCodeBal, "'", "''") & "') AND ((RECEPTION_ARL.REC_NOM_FICHIER)='" & Replace(pNotif, "'", "''") & "'));"
            rec = base_envoi.OpenRecordset(TestDoc, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If rec.EOF = False Then
                ' message déjà reçu
                Dim destinationErreur As String
                destinationErreur = System.IO.Path.GetDirectoryName(pFile)
                ' Dropping the last three characters of the directory removes the "TMP" added by
                ' the caller, e.g. ...\ACC\ErrTMP becomes ...\ACC\Err; that folder is created if
                ' needed before the file is moved there.
                destinationErreur = Left(destinationErreur, destinationErreur.Length - 3)
                If Not Directory.Exists(destinationErreur) Then
                    Directory.CreateDirectory(destinationErreur)
                End If
                File.Move(pFile, destinationErreur & "/" & System.IO.Path.GetFileName(pFile))
                rec.Close()
                rec = Nothing
                ' A duplicate counts as handled, so -1 lets the caller go on with the next file.
                TransTraiterUnANRouService_BALerr = -1
                Exit Function
            End If
            ' From here, the DAO changes made while handling the file are committed together or
            ' rolled back by the error handler; transEnCours tells the handler whether a rollback
            ' is due.
            DAODBEngine_definst.BeginTrans()
            transEnCours = True
            If rec.EOF Then
                ' The file is read as an INI file; its [TransCAM] InReplyTo value, or empty when
                ' absent, goes into each error record created below.
                lng = GetPrivateProfileString("TransCAM", "InReplyTo", "", Sbuffer, 100, pFile)
                If lng = 0 Then
                    InReplyTo = ""
                Else
                    InReplyTo = Left(Sbuffer, lng)
                End If
                ' A prefix that matches none of the cases leaves the file unlogged, yet the
                ' transaction is still committed and -1 returned.
                Select Case UCase(Left(pNotif, 3))
                    Case "REM" ' avis de non remise
                        lng = GetPrivateProfileString("Notif1", "Action", "", Sbuffer, 255, pFile)
                        ' Only a FAILED action counts as non-delivery; any other report is deleted
                        ' from disk and not logged.
                        If Trim(UCase(Left(Sbuffer, 6))) = "FAILED" Then
                            lng = GetPrivateProfileString("Report", "MsgEnvID", "", Sbuffer, 255, pFile)
                            NumeroRSS = Trim(Left(Sbuffer, lng))
                            Log("Réception d'un avis de non remise pour le message " & NumeroRSS)
                            ' Lots are found by ENV_RSS_SUJET equal to the report's MsgEnvID and
                            ' are limited to ENV_ETAT 3 or 6.
                            TestDoc = "SELECT DISTINCTROW ENVOI_LOT.* From ENVOI_LOT WHERE ((ENVOI_LOT.ENV_RSS_SUJET='" & Replace(NumeroRSS, "'", "''") & "') AND (ENVOI_LOT.ENV_ETAT = 3 OR ENVOI_LOT.ENV_ETAT = 6));"
                            lot_en_cours = base_envoi.OpenRecordset(TestDoc, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                            Do While lot_en_cours.EOF = False
                                ' A lot that has reached iNbMaxTransLot sends is switched to
                                ' manual handling, an error record asks for a paper duplicate, and
                                ' its FSE are refused. Below the limit it is put back to be sent
                                ' and counted in trans_nbnotifnr; with a limit of 3, NB_TRANS 3
                                ' goes manual and NB_TRANS 2 is resent.
                                If NullDonneZero(lot_en_cours.Fields("NB_TRANS")) >= iNbMaxTransLot Then
                                    lot_en_cours.Edit()
                                    lot_en_cours.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ATRAITERMANUELLEMENT
                                    lot_en_cours.Update(1)
                                    MSG_Renamed = "Vérifiez que votre caisse a bien reçu ce lot. Si ce n'est pas le cas, vous devez envoyer à votre caisse un duplicata papier des factures contenues dans ce lot."
                                    Call TransGenererErreurTraitement(0, lot_en_cours.Fields("ENV_CODE").Value, "Ce lot a reçu un avis de non remise après " & NullDonneZero(lot_en_cours.Fields("NB_TRANS")) & " transmissions.", MSG_Renamed, System.DBNull.Value, System.DBNull.Value, System.DBNull.Value, "", "", "")
                                    TransRefuserFSELot(CInt(lot_en_cours.Fields("ENV_CODE").Value))
                                Else
                                    lot_en_cours.Edit()
                                    trans_nbnotifnr = trans_nbnotifnr + 1
                                    lot_en_cours.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_AENVOYER
                                    lot_en_cours.Update(1)
                                End If
                                lot_en_cours.MoveNext()
                            Loop
                            lot_en_cours.Close()
                            lot_en_cours = Nothing
                            ' rec is the empty result of the duplicate check, so AddNew appends
                            ' the log row that makes a later copy of this file count as already
                            ' received.
                            rec.AddNew()
                            rec.Fields("REC_CODEBAL").Value = pCodeBal
                            rec.Fields("REC_NOM_FICHIER").Value = UCase(pNotif)
                            rec.Fields("REC_CHEMIN_FICHIER").Value = setCheminFinalFichier(pFile)

                            rec.Fields("REC_DATE_RECEPT").Value = Today & " " & TimeOfDay
                            rec.Update(1)
                        Else
                            Call DetruireFichier(pFile)
                        End If
                    Case "MES" ' fichier message
                        ' MES and FIC build "code : label. " from the [DIAG] section, with
                        ' defaults for absent keys; the error record keeps only the first 100
                        ' characters, while the full text goes to TransTraiterUnService_BALerr.
                        lng = GetPrivateProfileString("DIAG", "CODE_REJET", "????", Sbuffer, 255, pFile)
                        MSG_Renamed = Left(Sbuffer, lng) & " : "
                        lng = GetPrivateProfileString("DIAG", "LIB_REJET", "Message de service de type 'Message'.", Sbuffer, 255, pFile)
                        MSG_Renamed = MSG_Renamed & Left(Sbuffer, lng) & ". "
                        MsgTitle = "Appuyez sur le bouton 'Détail' si vous désirez plus d'informations sur ce message de service de type 'Message'."
                        Call TransGenererErreurTraitement(0, 0, Left(MSG_Renamed, 100), MsgTitle, pCodeBal, pNotif, pFile, InReplyTo, "", "")
                        ' The file is logged only when TransTraiterUnService_BALerr returns True;
                        ' otherwise a later scan meets it again, although the error record above
                        ' is already created.
                        If TransTraiterUnService_BALerr(pCodeBal, pNotif, pFile, MSG_Renamed) Then
                            rec.AddNew()
                            rec.Fields("REC_CODEBAL").Value = pCodeBal
                            rec.Fields("REC_NOM_FICHIER").Value = UCase(pNotif)
                            rec.Fields("REC_CHEMIN_FICHIER").Value = setCheminFinalFichier(pFile)

                            rec.Fields("REC_DATE_RECEPT").Value = Today & " " & TimeOfDay
                            rec.Update(1)
                        End If
                    Case "FIC" ' fichier service
                        lng = GetPrivateProfileString("DIAG", "CODE_REJET", "????", Sbuffer, 255, pFile)
                        MSG_Renamed = Left(Sbuffer, lng) & " : "
                        lng = GetPrivateProfileString("DIAG", "LIB_REJET", "Message de service de type 'Fichier'.", Sbuffer, 255, pFile)
                        MSG_Renamed = MSG_Renamed & Left(Sbuffer, lng) & ". "
                        MsgTitle = "Appuyez sur le bouton 'Détail' si vous désirez plus d'informations sur ce message de service de type 'Fichier'."
                        Call TransGenererErreurTraitement(0, 0, Left(MSG_Renamed, 100), MsgTitle, pCodeBal, pNotif, pFile, InReplyTo, "", "")
                        If TransTraiterUnService_BALerr(pCodeBal, pNotif, pFile, MSG_Renamed) Then
                            rec.AddNew()
                            rec.Fields("REC_CODEBAL").Value = pCodeBal
                            rec.Fields("REC_NOM_FICHIER").Value = UCase(pNotif)
                            ' Unlike the MES branch, the stored path is pFile itself, not the
                            ' result of setCheminFinalFichier.
                            rec.Fields("REC_CHEMIN_FICHIER").Value = pFile
                            rec.Fields("REC_DATE_RECEPT").Value = Today & " " & TimeOfDay
                            rec.Update(1)
                        End If
                    Case "ARP" ' archive papier
                        ' Paper archive notices create no error record; only the service handler's
                        ' result decides the logging.
                        If TransTraiterUnService_BALerr(pCodeBal, pNotif, pFile, MSG_Renamed) Then
                            rec.AddNew()
                            rec.Fields("REC_CODEBAL").Value = pCodeBal
                            rec.Fields("REC_NOM_FICHIER").Value = UCase(pNotif)
                            rec.Fields("REC_CHEMIN_FICHIER").Value = setCheminFinalFichier(pFile)

                            rec.Fields("REC_DATE_RECEPT").Value = Today & " " & TimeOfDay
                            rec.Update(1)
                        End If
                    Case "VIR" ' virus
                        MSG_Renamed = "ATTENTION : Un virus a été détecté dans l'un de vos envois."
                        MsgTitle = "Appuyez sur le bouton 'Détail' si vous désirez plus d'informations sur ce message de service de type 'Virus'. Il est recommandé d'exécuter un logiciel antivirus sur votre machine avant d'effectuer d'autres envois."
                        Call TransGenererErreurTraitement(0, 0, MSG_Renamed, MsgTitle, pCodeBal, pNotif, pFile, InReplyTo, "", "")
                        If TransTraiterUnService_BALerr(pCodeBal, pNotif, pFile, MSG_Renamed) Then
                            rec.AddNew()
                            rec.Fields("REC_CODEBAL").Value = pCodeBal
                            rec.Fields("REC_NOM_FICHIER").Value = UCase(pNotif)
                            rec.Fields("REC_CHEMIN_FICHIER").Value = pFile
                            rec.Fields("REC_DATE_RECEPT").Value = Today & " " & TimeOfDay
                            rec.Update(1)
                        End If
                    Case "XXX" ' fichier non identifié
                        MSG_Renamed = "Vous avez reçu un fichier que transCAM n'a pas pu identifier."
                        MsgTitle = "Appuyez sur le bouton 'Détail' si vous désirez plus d'informations sur ce fichier."
                        Call TransGenererErreurTraitement(0, 0, MSG_Renamed, MsgTitle, pCodeBal, pNotif, pFile, InReplyTo, "", "")
                        ' Unidentified files are always logged right after their error record,
                        ' with no further handling.
                        rec.AddNew()
                        rec.Fields("REC_CODEBAL").Value = pCodeBal
                        rec.Fields("REC_NOM_FICHIER").Value = UCase(pNotif)
                        rec.Fields("REC_CHEMIN_FICHIER").Value = pFile
                        rec.Fields("REC_DATE_RECEPT").Value = Today & " " & TimeOfDay
                        rec.Update(1)

                    Case "OPP" ' message d'opposition
                        ' Opposition lists are logged only when TransGenererListeOpposition
                        ' returns True.
                        If TransGenererListeOpposition(pFile) Then
                            rec.AddNew()
                            rec.Fields("REC_CODEBAL").Value = pCodeBal
                            rec.Fields("REC_NOM_FICHIER").Value = UCase(pNotif)
                            rec.Fields("REC_CHEMIN_FICHIER").Value = setCheminFinalFichier(pFile)

                            rec.Fields("REC_DATE_RECEPT").Value = Today & " " & TimeOfDay
                            rec.Update(1)
                        End If
                End Select
            End If
            DAODBEngine_definst.CommitTrans()
            transEnCours = False
            rec.Close()
            rec = Nothing
            TransTraiterUnANRouService_BALerr = -1
            Exit Function
TraiterANRetBAL3err:
            ' The transaction is undone only if it was begun, then any open recordsets are closed;
            ' lot_en_cours is opened only in the non-delivery branch, hence the Nothing check. The
            ' 0 result stops the caller's scan.
            If transEnCours Then DAODBEngine_definst.Rollback()
            If Not lot_en_cours Is Nothing Then lot_en_cours.Close()
            If Not rec Is Nothing Then rec.Close()
            TransTraiterUnANRouService_BALerr = 0
        End Function
    End Module
End Namespace
