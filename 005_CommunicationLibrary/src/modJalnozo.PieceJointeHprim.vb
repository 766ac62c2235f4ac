' Handles one received attachment. Depending on its content type and flags, it copies the file
' into a patient's record tables in the dbixranix database under a new sequential number. It then
' either adds a line to the historique table in dbkermed or updates an existing line. When the
' "transaction" option in the ini file is 1, the whole job runs inside one DAO transaction: it is
' committed on success and rolled back on an exception. The rest of the module covers four jobs:
' auto-creating laboratory, cabinet and doctor entries with parameters copied from a template
' triple, spotting end-of-file markers, wrapping a decryption call with error messages, and
' reading or writing small text files. The history rows are filled from module-level aj_* values
' that this code reads but does not set, apart from aj_numero_historique.
Imports Teleservices
Imports Outils
Imports System.Reflection
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility

Partial Public Module modJalnozo


    ''' <summary>
    ''' Returns True on success, including the early returns for the dossier type and for directory
    ''' attachments, and False after an exception has been reported. integrerdansfm decides whether
    ''' the file goes into a patient record or a temporary folder. genererlignehistorique decides
    ''' whether a new history row is inserted or the row numbered NoHistoAmodifier is updated.
    ''' resultintegration receives the status text only on the integrating paths.
    ''' </summary>
    Public Function TraitementPieceJointeHPRIM(ByVal pj_hprim As String, ByRef dbixranix As DAO.Database, ByRef dbkermed As DAO.Database, ByVal integrerdansfm As Boolean, ByVal identpatient As Integer,
                                               ByVal sujet As String, ByVal from As String, ByVal Dest As String, ByVal ct As String, ByVal cd As String,
                                               ByVal genererlignehistorique As Boolean, ByRef resultintegration As String, ByVal NoHistoAmodifier As Integer,
                                               ByVal ModObjConsult As Short, ByVal GenererBIO As Boolean) As Boolean
        Dim nomlongfichier As String
        Dim rstA As DAO.Recordset
        Dim rstfm As DAO.Recordset
        Dim type As String
        Dim numerocorrespondance As Integer
        Dim repertoire As String
        Dim str_Renamed As New VB6.FixedLengthString(255)
        Dim Longueur As Integer
        Dim retour As Boolean

        Log("TraitementPieceJointeHPRIM Interieur")

        ' The transaction flag is read again from the ini file at every commit and rollback point
        ' rather than being stored once, so begin, commit and rollback all test the same setting.
        If GetPrivateProfileint("options", "transaction", 0, Filenameini) = 1 Then
            Log("transaction")
            DAODBEngine_definst.BeginTrans()
        End If

        Dim msgdejafait As Boolean = False

        Try
            Select Case LCase(ct)
                ' This content type stores nothing. The empty transaction is rolled back and the
                ' call reports success, so no history line is written for it.
                Case "application/dossier-ixranix"
                    If GetPrivateProfileint("options", "transaction", 0, Filenameini) = 1 Then
                        DAODBEngine_definst.Rollback()
                    End If
                    Return True
                Case "application/courrier-ixranix"
                    type = "Courrier IxraNix"
                    If integrerdansfm Then
                        Log("TraitementPieceJointeHPRIM integrerdansfm")
                        ' The next number is the highest identcourrier plus one, reached with
                        ' MoveLast on the ordered set. For example, if the last row holds 41 the
                        ' new row gets 42, and an empty table gives 1.
                        rstfm = dbixranix.OpenRecordset("select * from courrier order by identcourrier", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If rstfm.EOF Then
                            numerocorrespondance = 1
                        Else
                            ' récupération du dernier numéro
                            rstfm.MoveLast()
                            numerocorrespondance = rstfm.Fields("identcourrier").Value + 1
                        End If
                        ' The row is only written by Update further down, after the copy has
                        ' succeeded, so a copy that throws jumps to the Catch and leaves no
                        ' courrier row.
                        rstfm.AddNew()
                        ' GetPrivateProfileString returns the number of characters it placed in
                        ' the 255-character fixed buffer. Left$ keeps just those characters, and a
                        ' trailing backslash is added if missing, so "d:\data" becomes "d:\data\".
                        Longueur = GetPrivateProfileString("path", "courrier", "c:\ixranix\courrier\", str_Renamed.Value, 255, ixranixini)
                        repertoire = Left$(str_Renamed.Value, Longueur)
                        If Right(repertoire, 1) <> "\" Then
                            repertoire = repertoire & "\"
                        End If
                        ' The copied file's name is "FH", then the number padded to six digits,
                        ' then the last four characters of the source path. For example, 42 and
                        ' "rapport.pdf" give "FH000042.pdf".
                        nomlongfichier = repertoire + "FH" + VB6.Format(numerocorrespondance, "000000") + Microsoft.VisualBasic.Right(pj_hprim, 4)
                        FileCopy(pj_hprim, nomlongfichier)

                        rstfm.Fields("identcourrier").Value = numerocorrespondance
                        rstfm.Fields("identifiant").Value = identpatient
                        rstfm.Fields("nomfichier").Value = nomlongfichier
                        rstfm.Fields("nom").Value = "Courrier reçu le " + VB6.Format(Today, "dd/mm/yyyy")
                        rstfm.Fields("ttx").Value = findexename(nomlongfichier)
                        rstfm.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)

                        resultintegration = "OK (Courriers)"

                        Log("               Intégration dans IxraNix : " & resultintegration)
                    End If
                ' This case works the same way as the courrier case, but uses the cro table, its
                ' identcro counter and the "cro" path key.
                Case "application/cro-ixranix"
                    type = "C.R.O. IxraNix"
                    If integrerdansfm Then
                        Log("TraitementPieceJointeHPRIM integrerdansfm  CRO")
                        rstfm = dbixranix.OpenRecordset("select * from cro order by identcro", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If rstfm.EOF Then
                            numerocorrespondance = 1
                        Else
                            ' récupération du dernier numéro
                            rstfm.MoveLast()
                            numerocorrespondance = rstfm.Fields("identcro").Value + 1
                        End If
                        rstfm.AddNew()
                        Longueur = GetPrivateProfileString("path", "cro", "c:\ixranix\cro\", str_Renamed.Value, 255, ixranixini)
                        repertoire = Left$(str_Renamed.Value, Longueur)
                        If Right(repertoire, 1) <> "\" Then
                            repertoire = repertoire & "\"
                        End If
                        nomlongfichier = repertoire + "FH" + VB6.Format(numerocorrespondance, "000000") + Microsoft.VisualBasic.Right(pj_hprim, 4)
                        FileCopy(pj_hprim, nomlongfichier)

                        rstfm.Fields("identcro").Value = numerocorrespondance
                        rstfm.Fields("identifiant").Value = identpatient
                        rstfm.Fields("nomfichier").Value = nomlongfichier
                        rstfm.Fields("nom").Value = "C.R.O. reçu le " + VB6.Format(Today, "dd/mm/yyyy")
                        rstfm.Fields("ttx").Value = findexename(nomlongfichier)
                        rstfm.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)

                        resultintegration = "OK (C.R.O.)"

                        Log("               Intégration dans IxraNix : " & resultintegration)
                    End If

                Case Else
                    ' The type label is chosen in this order: x-hprimnet, then correspondance,
                    ' then a content description whose first seven characters are "ixranix" in any
                    ' case, and otherwise the plain "Fichier". The label is stored only in the
                    ' history row's type column.
                    If LCase(ct) = "application/x-hprimnet" Then
                        type = "Résultat d'examen"
                    Else
                        If LCase(ct) = "application/correspondance-ixranix" Then
                            type = "Correspondance IxraNix"
                        Else
                            If Left(LCase(cd), 7) = "ixranix" Then
                                type = "Fichier IxraNix"
                            Else
                                type = "Fichier"
                            End If
                        End If
                    End If
                    If integrerdansfm Then
                        '++++ Message Dossier Local
                        If System.IO.Directory.Exists(pj_hprim) Then
                            msgdejafait = True

                            forcerIdentPatientCDA = identpatient
                            aj_numero_historique = NoHistoAmodifier
                            interpreteMessageDossierLoc(pj_hprim, False)

                            Log("Commit")
                            If GetPrivateProfileint("options", "transaction", 0, Filenameini) = 1 Then
                                DAODBEngine_definst.CommitTrans()
                            End If

                            Return True
                        End If
                        '++++ Message Dossier Local

                        rstfm = dbixranix.OpenRecordset("select * from correspondance order by identcorrespondance", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If rstfm.EOF Then
                            numerocorrespondance = 1
                        Else
                            ' récupération du dernier numéro
                            rstfm.MoveLast()
                            numerocorrespondance = rstfm.Fields("identcorrespondance").Value + 1
                        End If
                        ' No separator is added here, so aj_repertoire_data must already end with
                        ' a backslash for the copied file to land inside that folder.
                        nomlongfichier = aj_repertoire_data + "FH" + VB6.Format(numerocorrespondance, "000000") + Microsoft.VisualBasic.Right(pj_hprim, 4)
                        Log("TraitementPieceJointeHPRIM integrerdansfm  corres origine = " & pj_hprim & " , dest = " & nomlongfichier)

                        rstfm.AddNew()
                        FileCopy(pj_hprim, nomlongfichier)
                        rstfm.Fields("identcorrespondance").Value = numerocorrespondance
                        rstfm.Fields("identifiant").Value = identpatient
                        rstfm.Fields("nomfichier").Value = nomlongfichier

                        ' The cleaned subject also replaces the parameter's value, so the history
                        ' row's sujetmessage later gets the text without line feeds and without
                        ' the "XDM/1.0/DDM+" marker.
                        sujet = sujet.Replace(vbLf, "")
                        sujet = sujet.Replace("XDM/1.0/DDM+", "")

                        ' A non-empty subject such as "Bilan" gives the name "Bilan du " followed
                        ' by today's date as dd/mm/yyyy. An empty subject falls back to a wording
                        ' chosen by content type.
                        If sujet.Length > 0 Then
                            rstfm.Fields("nom").Value = sujet + " du " + VB6.Format(Today, "dd/mm/yyyy")
                        Else
                            If LCase(ct) = "application/x-hprimnet" Then
                                rstfm.Fields("nom").Value = "Résultat d'examen du " + VB6.Format(Today, "dd/mm/yyyy")
                            Else
                                rstfm.Fields("nom").Value = "Fichier reçu le " + VB6.Format(Today, "dd/mm/yyyy")
                            End If
                        End If

                        rstfm.Fields("datemaj").Value = Date.Now
                        rstfm.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)

                        ' This is called after Update, so the correspondance row it is given by
                        ' number is already stored.
                        CreerObjetIxraNixDansConsult(ModObjConsult, dbixranix, identpatient, numerocorrespondance)

                        If GenererBIO Then
                            ' For biology results, the existing history row NoHistoAmodifier first
                            ' gets its patient set. After that, BioIntegerDansIxraNix receives
                            ' that same history number and the new correspondance number.
                            rstA = dbkermed.OpenRecordset("select * from historique where numero = " & NoHistoAmodifier)
                            rstA.Edit()
                            rstA.Fields("patient").Value = identpatient
                            rstA.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                            rstA.Close()

                            Dim nest_pas_une_analyse = BioIntegerDansIxraNix(dbkermed, dbixranix, NoHistoAmodifier, numerocorrespondance, medPrescripteurBio)

                            resultintegration = "OK (Biologie, Corresp.)"

                            Log("               Intégration dans IxraNix : " & resultintegration)
                        Else
                            resultintegration = "OK (Correspondances)"

                            Log("               Intégration dans IxraNix : " & resultintegration)
                        End If


                    End If
            End Select

            ' Inserting a new history row. When the file was integrated, the row points at the
            ' copied file with etat 0. Otherwise the file is parked in repertoiretemp and the row
            ' is marked "Patient non trouvé" with patient 0 and etat 1.
            If genererlignehistorique Then

                Log("genererlignehistorique")

                rstA = dbkermed.OpenRecordset("select * from historique")
                rstA.AddNew()
                rstA.Fields("date").Value = Today
                rstA.Fields("heure").Value = TimeOfDay
                rstA.Fields("emetteur").Value = aj_emetteur
                rstA.Fields("ldest").Value = aj_ldest
                rstA.Fields("mdest").Value = aj_mdest
                rstA.Fields("baseixranix").Value = medbase
                rstA.Fields("dataixranix").Value = medrep
                If integrerdansfm Then
                    Log("genererlignehistorique integrerdansfm")
                    rstA.Fields("statut").Value = resultintegration
                    rstA.Fields("fichier").Value = nomlongfichier
                    rstA.Fields("patient").Value = identpatient
                    rstA.Fields("dansfm").Value = True
                    rstA.Fields("etat").Value = 0
                Else
                    Log("genererlignehistorique num")
                    Log("genererlignehistorique num=" & rstA.Fields("numero").Value)
                    ' The temporary file's name uses the numero field of the new row that is still
                    ' pending, so the parked file and the history row share a number. For example,
                    ' numero 517 gives FH000517 plus the source's last four characters.
                    nomlongfichier = repertoiretemp + "FH" + VB6.Format(rstA.Fields("numero").Value, "000000") + Microsoft.VisualBasic.Right(pj_hprim, 4)
                    FileCopy(pj_hprim, nomlongfichier)
                    Log("               Intégration dans IxraNix : Patient non trouvé")
                    rstA.Fields("statut").Value = "Patient non trouvé"
                    rstA.Fields("fichier").Value = nomlongfichier
                    rstA.Fields("patient").Value = 0
                    rstA.Fields("dansfm").Value = False
                    rstA.Fields("etat").Value = 1
                End If
                rstA.Fields("nompatient").Value = aj_nom_patient
                rstA.Fields("prenompatient").Value = aj_prenom_patient
                rstA.Fields("secupatient").Value = aj_secu_patient
                rstA.Fields("dnaisspatient").Value = aj_dnaiss_patient

                rstA.Fields("type").Value = type
                ' Each text is cut to its first 100 characters before it is stored.
                rstA.Fields("sujetmessage").Value = Left(sujet, 100)
                rstA.Fields("contenttype").Value = Left(ct, 100)
                rstA.Fields("contentdescription").Value = Left(cd, 100)
                rstA.Fields("lu").Value = False
                ' associeaunumero links the new row to the history number held in
                ' aj_numero_historique at this point.
                rstA.Fields("associeaunumero").Value = aj_numero_historique

                rstA.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                rstA.Close()

                Log("genererlignehistorique OK")
            Else
                ' Updating an existing history row, used when the item was processed before. If
                ' that row was not yet in a patient record (dansfm False), the source file is
                ' deleted now that a copy sits in the record. The row is then repointed at the new
                ' copy and marked as integrated.
                If integrerdansfm Then
                    Log(" Mise à jour du fichier pointé par la ligne historique numero = " & NoHistoAmodifier)

                    rstA = dbkermed.OpenRecordset("select * from historique where numero = " & NoHistoAmodifier)
                    rstA.Edit()
                    If rstA.Fields("dansfm").Value = False Then
                        If msgdejafait Then
                            IO.Directory.Delete(pj_hprim, True)
                        Else
                            Kill(pj_hprim)
                        End If
                    End If
                    rstA.Fields("statut").Value = resultintegration
                    rstA.Fields("fichier").Value = nomlongfichier
                    rstA.Fields("patient").Value = identpatient
                    rstA.Fields("dansfm").Value = True
                    rstA.Fields("etat").Value = 0
                    rstA.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                    rstA.Close()
                End If
            End If


            Log("Commit")
            If GetPrivateProfileint("options", "transaction", 0, Filenameini) = 1 Then
                DAODBEngine_definst.CommitTrans()
            End If

            retour = True

        Catch ex As Exception
            ' The error is shown in a message box before otlb.AfficherErreur is called. The result
            ' becomes False, and the rollback is made only when the transaction option is on,
            ' which matches how BeginTrans was guarded.
            MessageBox.Show(ex.Message + vbCrLf + ex.StackTrace)
            otlb.AfficherErreur()
            retour = False

            If GetPrivateProfileint("options", "transaction", 0, Filenameini) = 1 Then
                DAODBEngine_definst.Rollback()
            End If
        End Try
        Return retour
    End Function

    ''' <summary>
    ''' Only writes the start and end log lines and stamps dernierereception with the current time;
    ''' no messages are fetched between them.
    ''' </summary>
    Public Sub ReceptionRSS()

        Log("Démarrage de la réception HPRIM-Net (Sermentis)")

        Dim str_Renamed As New VB6.FixedLengthString(255)

        dernierereception = Now

        Log("Fin de la réception HPRIM-Net")
    End Sub

    ''' <summary>
    ''' Makes sure the names l, c and m each have a row in laboratoire, cabinet and medecin, and
    ''' that their triple has a parametres row. Any runtime error jumps to the label at the end,
    ''' which logs a banner and returns. Rows already added before the error stay, since no
    ''' transaction is opened here.
    ''' </summary>
    Public Sub CreerLCMauto(db As DAO.Database, l As String, c As String, m As String)

        On Error GoTo erreur

        Dim s, rsttempo As DAO.Recordset
        Dim w As Short
        Dim tempoS As String
        Dim nomParametre As String
        Dim avecrecup As String
        Dim c0, c1, c2, c3 As String
        'pas de création automatique si labofisi cabfisi fisi
        If GetPrivateProfileint("LCM", "autocreate", 1, Filenameini) = 0 Then
            Exit Sub
        End If
        If Trim(l) = "LABOFISI" And Trim(c) = "CABFISI" And Trim(m) = "FISI" Then
            Exit Sub
        End If
        ' Empty names are replaced by a single space before they are looked up or stored.
        If l = "" Then
            l = " "
        End If
        If c = "" Then
            c = " "
        End If
        If m = "" Then
            m = " "
        End If
        ' A carriage return or line feed in any of the three names stops the routine before any
        ' row is created.
        If InStr(l, vbCr) <> 0 Then
            Exit Sub
        End If
        If InStr(l, vbLf) <> 0 Then
            Exit Sub
        End If

        If InStr(c, vbCr) <> 0 Then
            Exit Sub
        End If
        If InStr(c, vbLf) <> 0 Then
            Exit Sub
        End If

        If InStr(m, vbCr) <> 0 Then
            Exit Sub
        End If
        If InStr(m, vbLf) <> 0 Then
            Exit Sub
        End If

        ' le laboratoire de la ligne n'existe pas, alors le créer
        rsttempo = db.OpenRecordset("select * from laboratoire where nomlabo = '" & Replace(l, "'", "''") & "'")
        If rsttempo.EOF Then
            rsttempo.AddNew()
            rsttempo.Fields("nomlabo").Value = l
            rsttempo.Update()
        End If


        ' le cabinet de la vue n'existe pas, alors le créer
        rsttempo = db.OpenRecordset("select * from cabinet where nomcab = '" & Replace(c, "'", "''") & "'")
        If rsttempo.EOF Then
            rsttempo.AddNew()
            rsttempo.Fields("nomcab").Value = c
            rsttempo.Update()
        End If
        ' le medecin de la vue n'existe pas, alors le créer
        rsttempo = db.OpenRecordset("select * from medecin where nommed = '" & Replace(m, "'", "''") & "'")
        If rsttempo.EOF Then
            rsttempo.AddNew()
            rsttempo.Fields("nommed").Value = m
            rsttempo.Update()
        End If
        ' le triplet lcm de la vue n'existe pas, alors le créer avec les paramètres fisi
        rsttempo = db.OpenRecordset("select * from parametres where laboratoire = '" & Replace(l, "'", "''") & "' and cabinet = '" & Replace(c, "'", "''") & "' and medecin = '" & Replace(m, "'", "''") & "'")
        ' A missing triple is created from the template's parametres row. If the template row is
        ' absent, nothing is created. Both recordsets select every column of the same table, so
        ' copying field by field by position lines the columns up, and the three key columns are
        ' then overwritten.
        If rsttempo.EOF Then
            s = db.OpenRecordset("select * from parametres where laboratoire = 'LABOFISI' and cabinet = 'CABFISI' and medecin = 'FISI'")
            ' les paramètres du triplet lci fisi
            If s.EOF Then
                Exit Sub
            End If

            rsttempo.AddNew()
            For w = 0 To s.Fields.Count - 1
                rsttempo.Fields(w).Value = s.Fields(w).Value
            Next
            rsttempo.Fields("laboratoire").Value = l
            rsttempo.Fields("cabinet").Value = c
            rsttempo.Fields("medecin").Value = m
            rsttempo.Update()

            'recupérer object consult
            nomParametre = "ModeObjetConsult"
            c0 = "LABOFISI"
            c1 = "CABFISI"
            c2 = "FISI"
            c3 = "ModeObjetConsult"
            avecrecup = "0"
            tempoS = Outils.LireParametreLCM(c0, c1, c2, c3, avecrecup)
            Outils.EcrireParametreLCM(l, c, m, nomParametre, tempoS)
        End If
        Exit Sub
erreur:
        Log("*********************************************************************************************************")
        Log("          ERREUR : Erreur pendant la création automatique L/C/M")
        Log("*********************************************************************************************************")
    End Sub

    ''' <summary>
    ''' True when the text starts with the 18-character "****FINFICHIER****" or is exactly "****FIN
    ''' FICHIER****". The second form is 19 characters long, so its first 18 characters do not match
    ''' the first test, and it needs its own exact comparison. Any text shorter than 18 characters
    ''' returns False.
    ''' </summary>
    Public Function cestlafin(ByVal str_Renamed As Object) As Boolean
        Dim iret As Boolean
        iret = False
        If Len(str_Renamed) < 18 Then
            Return False
        End If
        If Mid(str_Renamed, 1, 18) = "****FINFICHIER****" Then
            iret = True
        End If
        If str_Renamed = "****FIN FICHIER****" Then
            iret = True
        End If
        Return iret
    End Function

    ''' <summary>
    ''' An empty file name returns False with no message. Otherwise APICdecrypter2 gets the file,
    ''' the m_varChemin_apicrypt folder with a backslash added, and 0. Only kNoErr gives True. A
    ''' listed error code shows its message in a critical box, and a code not in the list shows an
    ''' empty critical box.
    ''' </summary>
    Private Function decrypter_fichier(ByRef sNomfichier As String, ByRef sDataFile As String) As Boolean
        Dim err As Integer
        Dim messageerreur As String = ""
        decrypter_fichier = False

        If sNomfichier = "" Then Exit Function


        err = APICdecrypter2(sNomfichier, m_varChemin_apicrypt & "\", 0)


        Select Case err
            Case kNoErr
                decrypter_fichier = True
            Case kFrameTooShort
                messageerreur = "Erreur de décryptage : un paquet est inférieur à la taille minimum."
            Case KeyNotFoundErr
                messageerreur = "Erreur de décryptage : clé introuvable."
            Case kBadKeyHeader
                messageerreur = "Entête de clé corrompue."
            Case kMemErr
                messageerreur = "Problème de mémoire ou de clé en lecture seule."
            Case kOffsetOutOfRangeErr
                messageerreur = "Offset de la clé en dehors de la plage."
            Case kFrameTooLong
                messageerreur = "Erreur de décryptage : Paquet supérieur à la taille maximum."
            Case kAttachmentToBig
                messageerreur = "La pièce jointe dépasse la taille maximum pour être traitée."
            Case kHdlNil
                messageerreur = "Handle à décrypter null."
            Case kEncapsulationFailed
                messageerreur = "L'encapsulation d'une pièce jointe en format transport apicrypt a échouée."
            Case kOtherErr
                messageerreur = "Erreur indéterminée."
            Case kErrFileCantBeCreated
                messageerreur = "Impossible de créer le fichier : Tentative de ré adressage d'un email crypté reçu."
            Case kErrLZOCompress
                messageerreur = "Erreur de compression."
            Case kErrLZOInit
                messageerreur = "Erreur d'initialisation du systeme de compression."
            Case kFormatNonDisponible
                messageerreur = "Un format n'est pas actif dans les sources apicrypt utilisés."
        End Select
        If decrypter_fichier = False Then
            MsgBox(messageerreur, MsgBoxStyle.Critical)
        End If
    End Function

    ''' <summary>
    ''' Replaces any existing file with the text. PrintLine adds a line terminator after the text,
    ''' and FreeFile supplies a file number that is not in use.
    ''' </summary>
    Private Sub CreateFileLoc(ByVal textCrypt As String, ByVal FileName As String)
        Dim fich As Short
        fich = FreeFile()
        FileOpen(fich, FileName, OpenMode.Output)
        PrintLine(fich, textCrypt)
        FileClose(fich)
    End Sub
    ''' <summary>
    ''' Reads the whole file in text Input mode, one character at a time, until EOF, and returns the
    ''' joined string. A missing file raises an error to the caller.
    ''' </summary>
    Private Function LectureFile(ByVal FileName As String) As String
        Dim fich As Short
        Dim tempo As String = ""
        fich = FreeFile()
        FileOpen(fich, FileName, OpenMode.Input)
        Do While Not EOF(fich)
            tempo = tempo & InputString(fich, 1)
        Loop
        FileClose(fich)
        Return tempo
    End Function

End Module
