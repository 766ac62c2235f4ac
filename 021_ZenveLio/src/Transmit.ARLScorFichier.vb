' Records and dispatches the files received in a mailbox (BAL). TransTraiterUnARLouRSP_BALin first
' looks in RECEPTION_ARL for a row with the same BAL code and file name; if one exists, it moves
' the file and stops. Otherwise it reads the whole file into ZBL and routes it by file-name
' prefix: RR files are read as INI sections and update ENVOI_RR, zipped ARL files go to
' TraiterARLScor, other ARL files to traiterARL, RSP files to RSP.RSPTraiteRSP, and ART, ETA and
' ETR files are only recorded as received. Along the way the branches update the shared module
' state iARLTraites, trans_nbArlRR, trans_nbrsp and rsparapprocher. Option Compare Text makes
' every = and Select Case string comparison in this module case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices.Declare32
Imports System.IO.Compression
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms
Imports Teleservices
Imports VB = Microsoft.VisualBasic
Namespace ZenveLio
Partial Public Module Transmit

    ''' <summary>
    ''' Reads a zipped SCOR acknowledgement. Each entry whose upper-cased name contains ARLSCANORDO
    ''' is parsed as XML, and each ARL root element leads to one TransGenererErreurTraitement call
    ''' with its archived count and diagnostic text. If at least one ARL element was seen, the file
    ''' is counted and a row is added to rsarl. Parse or CInt errors propagate to the caller, after
    ''' the Finally block has released the archive and the stream.
    ''' </summary>
    Public Sub TraiterARLScor(ByRef rsarl As DAO.Recordset,
                         ByVal pFile As String,
                         ByVal pCodeBal As String,
                         ByVal pPathName As String)
        ' Stays False unless an ARL element is found, so a zip with no matching entry leaves no
        ' receipt row.
        Dim okARL As Boolean = False

        Dim fs As New System.IO.FileStream(pPathName, IO.FileMode.Open)
        Dim ziparchive As New ZipArchive(fs, ZipArchiveMode.Read)
        Dim e As ZipArchiveEntry
        Try

        For Each e In ziparchive.Entries
            ' These entries are copied into memory and then closed without being read; their names
            ' also contain ARLSCANORDO, so the second loop parses them.
            If e.Name.ToUpper.Contains("ENTARLSCANORDO") Then
                Dim aStream As Stream = e.Open
                Dim ms As New MemoryStream
                ms.SetLength(e.Length)
                StreamUtil.CopyTo(aStream, ms)
                ms.Position = 0
                ms.Position = 0
                ms.Close()
                aStream.Close()
            End If
        Next
        Dim msgBilan As String = ""
        For Each e In ziparchive.Entries
            ' ToUpper makes this match case-insensitive, because String.Contains is not governed
            ' by Option Compare Text.
            If e.Name.ToUpper.Contains("ARLSCANORDO") Then
                Dim aStream As Stream = e.Open
                Dim ms As New MemoryStream
                ms.SetLength(e.Length)
                StreamUtil.CopyTo(aStream, ms)
                ' Rewinding after the copy lets XmlDocument.Load read from the first byte instead
                ' of from the end of the stream.
                ms.Position = 0
                ms.Position = 0
                Dim xmldoc As New XmlDocument()
                xmldoc.Load(ms)

                ' Only the document's direct children are scanned, so ARL is recognised only as
                ' the root element.
                For Each noeud As XmlNode In xmldoc.ChildNodes
                    If noeud.LocalName = "ARL" Then
                        ' The count and msgBilan are reset for each ARL element, so each error
                        ' call carries only that element's data.
                        Dim nbaccepte As Integer = 0
                        msgBilan = ""
                        For Each noeuds As XmlNode In noeud.ChildNodes
                            If noeuds.LocalName = "DiagEntete" Then
                                For Each noeudd As XmlNode In noeuds.ChildNodes
                                    If noeudd.LocalName = "Trace" Then
                                        For Each noeudt As XmlNode In noeudd.ChildNodes
                                            If noeudt.LocalName = "Archive" Then
                                                ' CInt throws on an empty or non-numeric Archive
                                                ' value; the caller's Catch then returns 0.
                                                nbaccepte = CInt(noeudt.InnerText)
                                            End If

                                        Next
                                    ElseIf noeudd.LocalName = "Diagnostic" Then
                                        ' Cause must come before Libelle, because msgdiag is reset
                                        ' for each Diagnostic; a Libelle read first gets an empty
                                        ' prefix, such as ":Rejet".
                                        Dim msgdiag As String = ""
                                        For Each noeudInfo As XmlNode In noeudd.ChildNodes
                                            If noeudInfo.LocalName = "Cause" Then
                                                msgdiag = noeudInfo.InnerText
                                            ElseIf noeudInfo.LocalName = "Libelle" Then
                                                ' A header diagnostic replaces msgBilan rather than
                                                ' appending to it, so only the last header
                                                ' Diagnostic is kept. For example, Cause E12 with
                                                ' Libelle "Rejet" gives "E12:Rejet".
                                                msgBilan = msgdiag & ":" & noeudInfo.InnerText
                                            End If
                                        Next
                                    ElseIf noeudd.LocalName = "DiagDocument" Then
                                        For Each noeudDiag As XmlNode In noeudd.ChildNodes
                                            If noeudDiag.LocalName = "Diagnostic" Then
                                                Dim msgdiag As String = ""
                                                For Each noeudInfo As XmlNode In noeudDiag.ChildNodes
                                                    If noeudInfo.LocalName = "Cause" Then
                                                        msgdiag = noeudInfo.InnerText
                                                    ElseIf noeudInfo.LocalName = "Libelle" Then
                                                        ' Document diagnostics are appended on new lines:
                                                        ' header "E12:Rejet" followed by Cause X1 with
                                                        ' Libelle "Absent" gives "E12:Rejet", CRLF,
                                                        ' "X1:Absent".
                                                        msgBilan &= vbCrLf & msgdiag & ":" & noeudInfo.InnerText
                                                    End If
                                                Next

                                            End If
                                        Next

                                    End If
                                Next

                            End If
                        Next
                        ' Raised once per ARL element whatever it contains; the trailing DBNull
                        ' and empty arguments fill the remaining parameters.
                        TransGenererErreurTraitement(nbaccepte, 0, "Cette FSE a reçu un ARL négatif SCOR", msgBilan, DBNull.Value, DBNull.Value, DBNull.Value, "", "", "")
                        okARL = True
                    End If
                Next
                ms.Close()
                aStream.Close()
            End If
        Next
        Finally
        ' Runs even when parsing throws, so the handle on pPathName is released.
        ziparchive.Dispose()
        ziparchive = Nothing
        fs.Close()
        fs = Nothing
        End Try
        If okARL = True Then
            iARLTraites = 1 + iARLTraites
            rsarl.AddNew()
            rsarl.Fields("REC_CODEBAL").Value = pCodeBal
            rsarl.Fields("REC_NOM_FICHIER").Value = pFile
            rsarl.Fields("REC_CHEMIN_FICHIER").Value = setCheminFinalFichier(pPathName)
            ' Date and time are concatenated as text, formatted by the current culture.
            rsarl.Fields("REC_DATE_RECEPT").Value = Today() & " " & TimeOfDay
            rsarl.Update()
        End If
    End Sub


    ''' <summary>
    ''' Returns -1 when the file was filtered out, already recorded or processed, and 0 when a
    ''' handler reports failure or an exception is caught. AppelAvantEnvoi only enables the filter
    ''' just below.
    ''' </summary>
    Public Function TransTraiterUnARLouRSP_BALin(AppelAvantEnvoi As Boolean,
                                             ByVal pFile As String,
                                             ByVal pCodeBal As String,
                                             pPathName As String) As Short
        ' fld receives the length returned by each GetPrivateProfileString call and is later
        ' passed to RSP.RSPTraiteRSP; i is only a loop counter.
        Dim fld, i As Integer
        Dim rsrecput, arls As DAO.Recordset
        Dim iRegistredeRel As Integer

        Dim ZBL As Structures_publiques_services.SSVBloc
        Dim texte As String
        If AppelAvantEnvoi Then
            ' Before sending, CSV files whose names start with C or R, and any file starting with
            ' ETC, are skipped untouched. For example, "C0001.CSV" and "etc.txt" are skipped,
            ' while "A1.CSV" is not.
            If (Strings.Right(Strings.UCase(pFile), 3) = "CSV" And (Strings.Left(Strings.UCase(pFile), 1) = "C" Or Strings.Left(Strings.UCase(pFile), 1) = "R")) = True Or Strings.Left(Strings.UCase(pFile), 3) = "ETC" Then
                TransTraiterUnARLouRSP_BALin = -1
                Exit Function
            End If
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim req1 As String
        ' Doubling single quotes keeps names that contain apostrophes inside the SQL literals. A
        ' non-empty result means this BAL has already recorded this file name.
        req1 = "SELECT * From RECEPTION_ARL WHERE (((RECEPTION_ARL.REC_CODEBAL)='" & pCodeBal.Replace("'", "''") & "') AND ((RECEPTION_ARL.REC_NOM_FICHIER)='" & pFile.Replace("'", "''") & "'));"
        rsrecput = accesbd32.base_envoi.OpenRecordset(req1, DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        If Not rsrecput.EOF Then
            'ARL déjà traité
            Cursor.Current = Cursors.Default
            TransTraiterUnARLouRSP_BALin = -1
            rsrecput.Close()
            rsrecput = Nothing
            'Car c'est une fonction: Exit Function
            'sera mis plus loin
            Dim dir As String
            dir = Path.GetDirectoryName(pPathName)

            ' Drops the last three characters of the folder path, so "D:\BAL\ABC" becomes
            ' "D:\BAL\" and the file lands one level up.
            dir = Strings.Left(dir, dir.Length - 3)

            If Not Directory.Exists(dir) Then
                Directory.CreateDirectory(dir)
            End If
            'renommer le fichier
            If IO.File.Exists(dir & "/" & Path.GetFileName(pPathName)) Then
                ' If the destination already holds a file with the same last-write time and
                ' length, the incoming copy is treated as a duplicate and deleted; otherwise it is
                ' moved.
                Dim LastWrite1 As DateTime = New IO.FileInfo(pPathName).LastWriteTime
                Dim Lon1 As Long = New IO.FileInfo(pPathName).Length
                Dim LastWrite2 As DateTime = New IO.FileInfo(dir & "/" & Path.GetFileName(pPathName)).LastWriteTime
                Dim Lon2 As Long = New IO.FileInfo(dir & "/" & Path.GetFileName(pPathName)).Length

                If LastWrite1 = LastWrite2 And Lon1 = Lon2 Then
                    File.Delete(pPathName)
                Else
                    File.Move(pPathName, dir & "/" & Path.GetFileName(pPathName))
                End If
            Else
                File.Move(pPathName, dir & "/" & Path.GetFileName(pPathName))
            End If

            ' Pumps pending window messages so the form can repaint.
            For i = 1 To 100
                Application.DoEvents()
            Next
            ' Leaves with the -1 already assigned above.
            Exit Function
        Else
            'Fichier non déjà traité. On le traite

            For i = 1 To 100
                Application.DoEvents()
            Next
            Dim req2 As String
            req2 = "SELECT * " &
                    "FROM ARL"
            ' arls, which holds the whole ARL table, is used only by traiterARL. It is opened for
            ' every file so that every exit path below can close it.
            arls = accesbd32.base_envoi.OpenRecordset(req2, DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
            ' Gives the DAO engine time to finish pending tasks before the file is processed.
            UpgradeSupport.DAODBEngine_definst.Idle()

            Try
                ZBL.FieldsCount = 1
                ' ZBL.Fields(0) accumulates the file's whole content; ZBL goes to traiterARL and
                ' Fields(0) goes to RSP.RSPTraiteRSP.
                ReDim ZBL.Fields(1)
                ZBL.Type = 30
                ' File number 1 is read in binary mode in 4096-character chunks until EOF, so the
                ' whole file ends up in one string.
                FileOpen(1, pPathName, OpenMode.Binary)
                Do While Not EOF(1)
                    texte = InputString(1, 4096)
                    ZBL.Fields(0) = ZBL.Fields(0) & texte
                Loop

                FileClose(1)
                ' Tails are stripped in order: first a final Chr(0), then the four-character tail,
                ' then the three-character one. Each check therefore looks at the end left by the
                ' previous step.
                If Strings.Right(ZBL.Fields(0), 1) = Chr(0) Then ZBL.Fields(0) = Strings.Left(ZBL.Fields(0), Strings.Len(ZBL.Fields(0)) - 1)
                If Strings.Right(ZBL.Fields(0), 4) = Chr(1) & "I2" & Chr(210) Then ZBL.Fields(0) = Strings.Left(ZBL.Fields(0), Strings.Len(ZBL.Fields(0)) - 4)
                If Strings.Right(ZBL.Fields(0), 3) = "I2" & Chr(210) Then ZBL.Fields(0) = Strings.Left(ZBL.Fields(0), Strings.Len(ZBL.Fields(0)) - 3)

                ' RR files are handled here as INI sections and never reach the Select Case below.
                If Strings.Left(Strings.UCase(pFile), 2) = "RR" Then
                    'lecture des éléments du fichier d'ARL

                    Dim tampon, pidfichier, msgerreur, SectionINI, pValeur, pDefaut As String
                    Dim pErreur As Integer
                    Dim Datejour, Heurejour As String
                    Dim dateRejet, heureRejet As String
                    tampon = Space(255)
                    SectionINI = "TransCAM"
                    pValeur = "InReplyTo"
                    pDefaut = ""
                    ' GetPrivateProfileString fills the 255-space buffer and returns the number of
                    ' characters copied, so Left(tampon, fld) keeps only the value. The same
                    ' buffer is reused for each key.
                    fld = GetPrivateProfileString(SectionINI, pValeur, pDefaut, tampon, 255, pPathName)
                    pidfichier = Strings.Left(tampon, fld)
                    'ajout pour les erreurs CCAM
                    SectionINI = "TransCAM"
                    pValeur = "Erreur"
                    pDefaut = "0"
                    fld = GetPrivateProfileString(SectionINI, pValeur, pDefaut, tampon, 255, pPathName)
                    ' The default "0" makes a missing key yield 0; a non-numeric value makes
                    ' Convert.ToInt32 throw, and the Catch then returns 0.
                    pErreur = Convert.ToInt32(Strings.Left(tampon, fld))

                    SectionINI = "TransCAM"
                    pValeur = "DateARL"
                    pDefaut = ""
                    fld = GetPrivateProfileString(SectionINI, pValeur, pDefaut, tampon, 255, pPathName)
                    Datejour = Strings.Left(tampon, fld)

                    SectionINI = "TransCAM"
                    pValeur = "HeureARL"
                    pDefaut = ""
                    fld = GetPrivateProfileString(SectionINI, pValeur, pDefaut, tampon, 255, pPathName)
                    Heurejour = Strings.Left(tampon, fld)

                    msgerreur = ""
                    SectionINI = "DIAG"
                    pValeur = "LIB_REJET"
                    pDefaut = ""
                    fld = GetPrivateProfileString(SectionINI, pValeur, pDefaut, tampon, 255, pPathName)
                    msgerreur = Strings.Left(tampon, fld)

                    'ajout pour les erreurs CCAM: les caractères accentués ne passent pas
                    If msgerreur.Length > 2 Then
                        msgerreur = msgerreur.Replace("Ã" & Chr(170), "ê")
                        msgerreur = msgerreur.Replace("Ã" & Chr(168), "è")
                        msgerreur = msgerreur.Replace("Ã" & Chr(169), "é")
                        msgerreur = msgerreur.Replace("Ã" & Chr(160), "à")
                        msgerreur = msgerreur.Replace("Ã" & Chr(167), "ç")
                        msgerreur = msgerreur.Replace("Ã" & Chr(187), "û")
                        msgerreur = msgerreur.Replace("Ã" & Chr(171), "ë")

                    End If

                    dateRejet = ""
                    SectionINI = "DIAG"
                    pValeur = "DATE_REJET"
                    pDefaut = ""
                    fld = GetPrivateProfileString(SectionINI, pValeur, pDefaut, tampon, 255, pPathName)
                    dateRejet = Strings.Left(tampon, fld)

                    heureRejet = ""
                    SectionINI = "DIAG"
                    pValeur = "HEURE_REJET"
                    pDefaut = ""
                    fld = GetPrivateProfileString(SectionINI, pValeur, pDefaut, tampon, 255, pPathName)
                    heureRejet = Strings.Left(tampon, fld)


                    ' The receipt row is written first so that its REC_CODE can be copied into
                    ' ENVOI_RR.
                    rsrecput.AddNew()
                    rsrecput.Fields("REC_CODEBAL").Value = pCodeBal
                    rsrecput.Fields("REC_NOM_FICHIER").Value = pFile
                    rsrecput.Fields("REC_CHEMIN_FICHIER").Value = setCheminFinalFichier(pPathName)
                    rsrecput.Fields("REC_DATE_RECEPT").Value = CStr(Today()) & " " & TimeOfDay

                    rsrecput.Update()
                    ' REC_CODE is read from the last row of the dynaset, which is taken as the key
                    ' of the row just added.
                    rsrecput.MoveLast()
                    iRegistredeRel = rsrecput.Fields("REC_CODE").Value

                    Dim rstc As DAO.Recordset
                    ' The report is matched by the InReplyTo value against ENV_RSS_SUJET. With no
                    ' match, nothing is updated and trans_nbArlRR is unchanged, but the receipt
                    ' row remains.
                    rstc = accesbd32.bdd.OpenRecordset("select * from ENVOI_RR where ENV_RSS_SUJET='" & pidfichier.Replace("'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
                    If Not rstc.EOF Then
                        rstc.Edit()
                        If dateRejet.Length > 0 Then

                            ' Set only when DATE_REJET is present; CDate parses the date and time,
                            ' joined by a space, using the current culture.
                            rstc.Fields("ENV_DATE_ARL").Value = CDate(dateRejet & " " & heureRejet)
                        End If
                        rstc.Fields("ENV_DATE_RECEPT_ARL").Value = CStr(Today() & " " & TimeOfDay)
                        rstc.Fields("ENV_CODE_ARL").Value = iRegistredeRel
                        rstc.Fields("ENV_CODE_ERREUR").Value = pErreur
                        rstc.Fields("ENV_TEXTE_ERREUR").Value = msgerreur
                        ' An Erreur value above 0 marks the report refused; 0 or a negative value
                        ' marks it accepted.
                        If pErreur > 0 Then
                            rstc.Fields("ENV_ETAT").Value = RapportDeReclamation.EtatRR.ETATRR_REFUSE
                            rstc.Fields("ENV_ACCEPTE").Value = False
                        Else
                            rstc.Fields("ENV_ETAT").Value = RapportDeReclamation.EtatRR.ETATRR_ACCEPTE
                            rstc.Fields("ENV_ACCEPTE").Value = True
                        End If


                        rstc.Update()
                        trans_nbArlRR = trans_nbArlRR + 1
                    End If
                    rstc.Close()
                Else
                    Select Case Strings.Left(Strings.UCase(pFile), 3)
                        Case "ARL"
                            ' A .zip extension in any case sends the file to TraiterARLScor, which
                            ' adds the receipt row only when it finds an ARL element.
                            If System.IO.Path.GetExtension(pFile).ToUpper = ".ZIP" Then
                                TraiterARLScor(rsrecput, pFile, pCodeBal, pPathName)
                            Else
                                'ARL
                                If Not traiterARL(rsrecput, arls, ZBL, pFile, pCodeBal, pPathName) Then
                                    TransTraiterUnARLouRSP_BALin = 0
                                    rsrecput.Close()
                                    rsrecput = Nothing
                                    arls.Close()
                                    arls = Nothing
                                    Exit Function
                                End If
                            End If
                        ' ART, ETA and ETR files need no parsing; each only gets a receipt row.
                        Case "ART"
                            rsrecput.AddNew()
                            rsrecput.Fields("REC_CODEBAL").Value = pCodeBal
                            rsrecput.Fields("REC_NOM_FICHIER").Value = pFile
                            rsrecput.Fields("REC_CHEMIN_FICHIER").Value = setCheminFinalFichier(pPathName)
                            rsrecput.Fields("REC_DATE_RECEPT").Value = CStr(Today()) & " " & TimeOfDay
                            rsrecput.Update()
                        Case "ETA"
                            rsrecput.AddNew()
                            rsrecput.Fields("REC_CODEBAL").Value = pCodeBal
                            rsrecput.Fields("REC_NOM_FICHIER").Value = pFile
                            rsrecput.Fields("REC_CHEMIN_FICHIER").Value = setCheminFinalFichier(pPathName)
                            rsrecput.Fields("REC_DATE_RECEPT").Value = CStr(Today()) & " " & TimeOfDay
                            rsrecput.Update()
                        Case "ETR"
                            rsrecput.AddNew()
                            rsrecput.Fields("REC_CODEBAL").Value = pCodeBal
                            rsrecput.Fields("REC_NOM_FICHIER").Value = pFile
                            rsrecput.Fields("REC_CHEMIN_FICHIER").Value = setCheminFinalFichier(pPathName)
                            rsrecput.Fields("REC_DATE_RECEPT").Value = CStr(Today()) & " " & TimeOfDay
                            rsrecput.Update()
                        Case "RSP"
                            'RSP 
                            interface_entree_generale_librairie.Log("Traitement du RSP : " & pPathName)

                            trans_nbrsp += 1
                            Dim RetourBoolen As Integer
                            ' RSPTraiteRSP receives the full file content. Any result other than
                            ' -1 counts as failure and returns 0 without a receipt row.
                            RetourBoolen = RSP.RSPTraiteRSP(ZBL.Fields(0), fld)

                            If RetourBoolen <> -1 Then
                                Cursor.Current = Cursors.Default
                                TransTraiterUnARLouRSP_BALin = 0
                                arls.Close()
                                arls = Nothing
                                rsrecput.Close()
                                rsrecput = Nothing
                                Exit Function
                            Else
                                ' rsparapprocher grows by one slot per accepted RSP and is created
                                ' with a single element on first use. With fld = 41, the value 42
                                ' is appended and also written as REC_CODE.
                                If rsparapprocher Is Nothing Then
                                    ReDim rsparapprocher(0 To 0)
                                    rsparapprocher(0) = fld + 1
                                Else
                                    ReDim Preserve rsparapprocher(UBound(rsparapprocher) + 1)
                                    rsparapprocher(UBound(rsparapprocher)) = fld + 1
                                End If
                                iARLTraites = 1 + iARLTraites

                                rsrecput.AddNew()
                                ' REC_CODE is set explicitly so that the receipt row's key matches
                                ' the number queued in rsparapprocher.
                                rsrecput.Fields("REC_CODE").Value = fld + 1
                                iRegistredeRel = rsrecput.Fields("REC_CODE").Value
                                rsrecput.Fields("REC_CODEBAL").Value = pCodeBal
                                rsrecput.Fields("REC_NOM_FICHIER").Value = pFile
                                rsrecput.Fields("REC_CHEMIN_FICHIER").Value = setCheminFinalFichier(pPathName)
                                rsrecput.Fields("REC_DATE_RECEPT").Value = CStr(Today()) & " " & TimeOfDay
                                rsrecput.Update()

                            End If
                        ' Unknown prefixes are only logged: no receipt row is written, and the
                        ' function still returns -1.
                        Case Else
                            interface_entree_generale_librairie.Log("Fichier de type inconnu dans la boite aux lettres : " & pPathName)
                    End Select
                End If

                Cursor.Current = Cursors.Default
                UpgradeSupport.DAODBEngine_definst.Idle()
                If Strings.Left(Strings.UCase(pFile), 3) = "RSP" Then

                    ' For RSP files with returns enabled and a target name set, file 3 is opened
                    ' for append if it exists. Otherwise it is created when its parent folder
                    ' exists or the name has no backslash; in any other case nothing is written.
                    If mag2035.traiterretours Then
                        If Strings.UCase(mag2035.varag2035n) <> "" Then
                            Dim ff As Boolean = False
                            If Dir(mag2035.varag2035n) <> "" Then
                                FileOpen(3, mag2035.varag2035n, OpenMode.Append)
                                ff = True
                            Else
                                If InStrRev(mag2035.varag2035n, "\") <> 0 Then
                                    If Dir(Strings.Left(mag2035.varag2035n, InStrRev(mag2035.varag2035n, "\")), FileAttribute.Directory) <> "" Then
                                        FileOpen(3, mag2035.varag2035n, OpenMode.Output)
                                        ff = True
                                    End If
                                Else
                                    FileOpen(3, mag2035.varag2035n, OpenMode.Output)
                                    ff = True

                                End If
                            End If

                            If ff Then
                                Dim rsmax As DAO.Recordset
                                ' The highest REC_CODE in reception_arl, passed through
                                ' zerosinull, goes to transfertRSP while file 3 is open.
                                rsmax = accesbd32.base_envoi.OpenRecordset("select max(REC_CODE) as [maxcode] from reception_arl", DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)


                                mag2035.transfertRSP(fonctionsCommunes.zerosinull(rsmax.Fields("maxcode")), 6)
                                rsmax.Close()
                                rsmax = Nothing
                                FileClose(3)

                            End If
                        End If
                    End If

                End If

                ' The success path closes both recordsets and returns -1.
                rsrecput.Close()
                rsrecput = Nothing
                arls.Close()
                arls = Nothing
                TransTraiterUnARLouRSP_BALin = -1
            Catch ex As Exception

                ' An exception anywhere in processing is logged with its message, stack trace,
                ' file, BAL and path; both recordsets are closed and the function returns 0.
                interface_entree_generale_librairie.erreur("Erreur dans la fonction TransTraiterUnARLouRSP_BALin : " & ex.Message & vbCrLf & ex.StackTrace & vbCrLf & "Dans fichier : " & pFile & " De bal " & pCodeBal & " dans path " & pPathName)
                TransTraiterUnARLouRSP_BALin = 0
                rsrecput.Close()
                rsrecput = Nothing
                arls.Close()
                arls = Nothing
            End Try
        End If
    End Function

End Module
End Namespace
