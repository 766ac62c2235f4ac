' Runs the diagnostics of this module: a file and folder count with free disk space, a card reader
' check through the Fisisv32 calls, a scripted SMTP session over a raw socket, and a POP or IMAP
' check handed to PopInterface. Every check writes its trace through DiagLog to the file named in
' DiagFichier, so that field must be set before any check runs. DiagLecteur, DiagSMTP and
' DiagDisque call DiagLog with effacer True first, so each of them starts a new file; DiagPOP only
' appends. The SMTP path shares ipsocket and DiagEtat: DiagSMTP sets the state it expects,
' SMTPSend writes a command, SMTPResponse reads one reply, and traitedata moves DiagEtat forward
' when the reply matches. Option Compare Text makes every = and <> string test below
' case-insensitive, so "+ok" matches "+OK" and "." and ".." are filtered however Dir$ returns
' them.
Option Compare Text

Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports Teleservices.Fisisv32
Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales
Imports Teleservices.SMTPUtil
Imports Teleservices.interface_generale

Namespace ZenveLio
Module mDiagnostic

    ''' <summary>
    ''' Socket state for the SMTP test, filled by DiagSMTP and used by SMTPSend and SMTPResponse;
    ''' only one SMTP test can run at a time because these are module-wide.
    ''' </summary>
    Private ipAddress As IPAddress
    Private ipEndPoint As IPEndPoint
    Private ipsocket As Socket
    Public DiagBuffer As String = Space(65000)
    ''' <summary>
    ''' Protocol step reached. The caller sets the step it expects, and traitedata raises it by one
    ''' only when the reply matches. For example, 11 is set before MAIL FROM, and a reply containing
    ''' "OK" turns it into 12. A value left unchanged after SMTPResponse means the step failed.
    ''' </summary>
    Public DiagEtat As Short
    ''' <summary>
    ''' Message count taken from a "+OK" reply by traitedata: in state 1 when iprotocole is 1,
    ''' otherwise in state 2 when the text after "+OK " is numeric.
    ''' </summary>
    Public DiagNbMsg As Integer
    ''' <summary>
    ''' Path of the text file that DiagLog writes; DiagPOP also copies it into PopInterface so the
    ''' POP trace lands in the same file.
    ''' </summary>
    Public DiagFichier As String

    ''' <summary>
    ''' Optional progress callback; CompterFichiers calls it once per folder it enters, and nothing
    ''' is called while it stays Nothing.
    ''' </summary>
    Public texteProgressionMethode As interface_entree_debug.texteProgressionCallbackMethode = Nothing

    'Fonction récursive : comptage des fichiers et sous répértoires
    Public Sub CompterFichiers(ByRef p As String, ByRef nbfic As Integer, ByRef nbdir As Integer)
        ' Variables
        Dim chemin As String
        Dim fic As String
        Dim vecfichier() As String = Nothing
        Dim cmpt As Integer
        Dim x As Integer
        Dim attributs As FileAttributes
        Dim fileInfoo As FileInfo

        ' Début
        Application.DoEvents() 'Pour éviter le plantage WA !!!
        ' Counts files into nbfic and folders into nbdir, recursing through every subfolder. The
        ' caller adds 1 to nbdir before each call, and this method takes it back when p turns out
        ' not to be a folder. A top-level call that starts with nbdir at 0 therefore ends with -1
        ' when p is missing or is a file, and DiagDisque relies on that.
        Cursor.Current = Cursors.WaitCursor

        ' Any runtime error jumps to errgen, which leaves the counters as they stand; only error
        ' 52 also takes back the folder already counted.
        On Error GoTo errgen

        ' Est-ce un répertoire ou bien un fichier ?
        If File.Exists(p) Then
            ' File exists so create the FileInfo object.
            fileInfoo = New FileInfo(p)

            ' Get existing file attributes.
            attributs = fileInfoo.Attributes

            ' Is the System.IO.FileAttributes.Directory flag set?
            If (attributs And FileAttributes.Directory) = FileAttributes.Directory Then
                ' Oui, répertoire
            Else
                ' Non, fichier
                nbdir = nbdir - 1
                ' Dir$ with the Directory attribute also returns plain files, so the loop below
                ' can recurse into a file name; this branch undoes the nbdir increment the caller
                ' made for it.
                Exit Sub
            End If
        End If

        ' On s'apprete à lire le répertoire. On ajoute un \ à la fin du nom
        chemin = p
        ' The trailing backslash makes Dir$ list the folder's contents and lets entry names be
        ' appended directly for the recursive calls.
        If Right(chemin, 1) <> "\" Then chemin = chemin & "\"

        ' The callback is shown the path as passed, before the backslash is added.
        If texteProgressionMethode IsNot Nothing Then
            texteProgressionMethode("Comptage des fichier du dossier " & p)
        End If

        ' Lister les sous-répertoires
        cmpt = 0
        ' An empty first result means the path has no entries or does not exist, so the folder
        ' counted by the caller is taken back.
        fic = Dir$(chemin, FileAttribute.Directory)
        ' Fichier non trouvé
        If Len(fic) = 0 Then
            nbdir = nbdir - 1
            Exit Sub
        End If

        ' Boucle recherche des sous répertoires
        Do Until Len(fic) = 0
            ' "." and ".." are skipped; without this the recursion would revisit the same folder
            ' and its parent without end.
            If fic <> "." And fic <> ".." Then
                cmpt = cmpt + 1
                ' Entries are stored from index 1, and index 0 stays unused. The whole listing is
                ' collected before any recursion because each nested Dir$ call with a path
                ' restarts the enumeration, which would cut this loop short.
                ReDim Preserve vecfichier(cmpt)
                vecfichier(cmpt) = fic
            End If
            fic = Dir$()
        Loop

        ' Each collected entry is counted as a folder first; if it is really a file, the recursive
        ' call subtracts it again. Example: two subfolders and one file give +3, then -1, so 2
        ' folders.
        For x = 1 To cmpt
            nbdir = nbdir + 1
            Call CompterFichiers(chemin & vecfichier(x), nbfic, nbdir)
        Next x

        ' Boucle recherche des fichiers
        fic = Dir$(chemin, FileAttribute.ReadOnly Or
                        FileAttribute.Hidden Or
                        FileAttribute.System Or
                        FileAttribute.Archive)
        ' This second Dir$ pass runs after the recursion so it starts a fresh enumeration. Its
        ' attribute mask leaves out Directory, so only files are counted here, including hidden
        ' and system ones.
        Do Until Len(fic) = 0

            nbfic = nbfic + 1

            fic = Dir$()
        Loop
        Exit Sub

errgen:
        ' Only error 52 reverses the folder count; any other error leaves nbdir as it stands.
        If Err.Number = 52 Then
            nbdir = nbdir - 1
        End If
    End Sub

#Region "DiagLog"

    ' Description: DiagLog permet de tracer
    '     Parametres : effacement du fichier oui/non, message a tracer, retour a la ligne en fin de ligne oui/non.
    '     Retour : Aucun
    Public Sub DiagLog(ByRef effacer As Boolean, ByRef msg As String, ByRef crlf As Boolean)
        ' File number 1 is opened and closed on every call, so each message reaches the disk at
        ' once. Any failure to open or write drops the message without raising.
        On Error GoTo errgen
        ' Output mode truncates the file; the first message of a diagnostic passes True to start a
        ' new trace.
        If effacer = True Then
            FileOpen(1, DiagFichier, OpenMode.Output)
        Else
            FileOpen(1, DiagFichier, OpenMode.Append)
        End If
        ' With crlf False the next message continues on the same line; traitedata uses that
        ' because server replies already end with their own line break.
        If crlf = True Then
            PrintLine(1, msg)
        Else
            Print(1, msg)
        End If
        FileClose(1)

        Exit Sub

errgen:
        Exit Sub
    End Sub

#End Region

    ''' <summary>
    ''' Checks the reader configuration in three parts: API library version, reader software
    ''' versions and the reader's date. Each failing part sets the result to False, but every later
    ''' part still runs. Example: if the configuration read fails, the library version stays 0, so
    ''' it is logged as incorrect (0 &lt; 318) and the software part reports that it cannot check.
    ''' </summary>
    Public Function DiagLecteur() As Boolean

        '    Purpose:
        '       This function verifies the version of the SSV library, the versions
        '       of the reader software and the date and time of the reader.
        '    Returns TRUE on no problem.
        Dim ssvbloc As New Teleservices.Structures_publiques_services.SSVBloc
        Dim TailleBloc As Integer
        Dim retbuffer As String = Space(32000)
        Dim info As Integer
        Dim typelecteur As String
        Dim datelecteur As String = Space(255)
        Dim v1sv32 As Integer
        Dim v1sys As Integer
        Dim v0385 As Integer
        Dim vlecteur As Integer
        Dim v1sv32r As Integer
        Dim v1sysr As Integer
        Dim v0385r As Integer
        Dim vlecteurr As Integer
        Dim v1386r As Integer
        Dim Ncount As Integer
        Dim fCopyOnTRC220 As Boolean
        Dim k As Integer
        Dim nbLog As Integer
        Dim indicelog As Integer

        ' With Resume Next a runtime error skips only the failing statement, so the checks go on
        ' and the result keeps whatever was set before.
        On Error Resume Next

        DiagLecteur = True

        Application.DoEvents()

        Call DiagLog(True, "Vérification du lecteur SESAM-Vitale", True)

        ' Les valeurs dépendent des versions du ini !
        v1sv32r = 318
        v1sysr = 310
        v0385r = 310
        v1386r = 210
        vlecteurr = 330

        ' A nonzero return means the configuration could not be read; info stays nonzero, so the
        ' software part below is skipped and reports failure. Only the library version (minimum
        ' 318) and the reader software (minimum 330, or 210 when a TLA entry was seen) are
        ' compared against these limits.
        info = FISISV_LireConfiguration()
        If info = 0 Then
            retbuffer = New String(" "c, 32000)

            ' Structure index 0 must come back with block size 60 to be read; its first field is
            ' the library version compared below.
            TailleBloc = FISISV_RecupStruct(0, retbuffer, 32000)

            If TailleBloc = 60 Then
                ssvbloc = InterfaceSSV.SSVBuffer2Bloc(retbuffer)

                v1sv32 = Val(ssvbloc.Fields(0))
                v1sys = Val(ssvbloc.Fields(1))
                v0385 = Val(ssvbloc.Fields(2))
            Else
                Call DiagLog(False, "     Impossible de vérifier la version des API (erreur " & CStr(TailleBloc) & ")", True)
                DiagLecteur = False
            End If
        Else
            Call DiagLog(False, "     Impossible de vérifier la version des API (erreur " & CStr(info) & ")", True)
            DiagLecteur = False
        End If

        ' Version de la bibliothèque d'accès SSV
        If v1sv32 < v1sv32r Then
            ' The library version keeps its initial 0 when either read above failed, so this
            ' branch is also taken in that case.
            Call DiagLog(False, "     Bibliothèque SSV : " & v1sv32 & " (Version incorrecte)", True)
            DiagLecteur = False
        Else
            Call DiagLog(False, "     Bibliothèque SSV : " & v1sv32 & " (OK)", True)
        End If

        ' Verif du type de carte lecteur
        If info = 0 Then
            ' Structures are read from index 1 upward until the returned size is neither 61 nor
            ' 67. A size-61 block lists a reader with its installed software, and a size-67 block
            ' gives a reader name and card type. The loop stops at the first index with any other
            ' size.
            Ncount = 0
            typelecteur = ""

            Do
                Ncount = Ncount + 1
                retbuffer = New String(" "c, 32000)
                TailleBloc = FISISV_RecupStruct(Ncount, retbuffer, 32000)

                If TailleBloc = 61 Then
                    ssvbloc = InterfaceSSV.SSVBuffer2Bloc(retbuffer)

                    ' Only the first block feeds typelecteur.
                    If Ncount = 1 Then typelecteur = ssvbloc.Fields(0)

                    Call DiagLog(False, "Constructeur : " & ssvbloc.Fields(0), True)
                    Call DiagLog(False, "Type de lecteur : " & ssvbloc.Fields(1), True)
                    Call DiagLog(False, "Numéro de série : " & ssvbloc.Fields(2), True)
                    Call DiagLog(False, "OS lecteur : " & ssvbloc.Fields(3), True)
                    Call DiagLog(False, "Nombre de logiciels : " & ssvbloc.Fields(4), True)

                    ' Fields 0 to 4 are the header, and field 4 is the software count. Each
                    ' software then takes four consecutive fields from index 5: name, version,
                    ' creation date, checksum. Example: a count of 2 uses fields 5–8, then 9–12.
                    nbLog = CShort(Trim(ssvbloc.Fields(4)))
                    k = 5

                    For indicelog = 1 To nbLog
                        Call DiagLog(False, "Logiciel numéro " & CStr(indicelog) & " : ", True)
                        Call DiagLog(False, "     Nom du logiciel : " & ssvbloc.Fields(k), True)
                        Call DiagLog(False, "     Numéro de version du logiciel : " & ssvbloc.Fields(k + 1), True)
                        Call DiagLog(False, "     Date de création du logiciel : " & SpecDate(Trim(ssvbloc.Fields(k + 2))), True)

                        Call DiagLog(False, "     Checksum du logiciel : " & ssvbloc.Fields(k + 3), True)

                        ' A software name containing TLA sets the version to check and selects the
                        ' 210 limit later. A name containing EI96 sets the version only. Across
                        ' all readers the last matching entry wins.
                        If InStr(ssvbloc.Fields(k), "TLA") <> 0 Then
                            vlecteur = Val(ssvbloc.Fields(k + 1))
                            fCopyOnTRC220 = True
                        End If

                        If InStr(ssvbloc.Fields(k), "EI96") <> 0 Then
                            vlecteur = Val(ssvbloc.Fields(k + 1))
                        End If

                        ' Move to the next group of four fields.
                        k = k + 4
                    Next

                    Call DiagLog(False, "**********", True)

                End If

                ' A size-67 block is logged only; it does not touch the version data.
                If TailleBloc = 67 Then
                    ssvbloc = InterfaceSSV.SSVBuffer2Bloc(retbuffer)
                    ' infos des lecteurs
                    Call DiagLog(False, "Nom du Lecteur: " & ssvbloc.Fields(0), True)
                    Call DiagLog(False, "Type de Carte : " & mInfos.getTypeDeCarteLecteur(ssvbloc.Fields(1)), True)
                End If

            Loop While TailleBloc = 61 Or TailleBloc = 67

            ' Ncount equal to 1 means index 1 already returned another size, so no reader block
            ' was found. Example: blocks 1 and 2 of size 61 followed by another size leave Ncount
            ' at 3, which passes.
            If Ncount = 1 Then
                Call DiagLog(False, "     Impossible de vérifier la version du logiciel lecteur", True)
                DiagLecteur = False
            End If
        Else
            Call DiagLog(False, "     Impossible de vérifier la version du logiciel lecteur", True)
            DiagLecteur = False
        End If

        ' Sur lecteur TLA ou multi-applicatif, pas de vérification des logiciels
        If info = 0 Then
            ' Block 1 is read again to choose the comparison rule. If it is not of size 61, the
            ' software version is neither judged nor logged.
            retbuffer = New String(" "c, 32000)
            TailleBloc = FISISV_RecupStruct(1, retbuffer, 32000)

            If TailleBloc = 61 Then
                ssvbloc = InterfaceSSV.SSVBuffer2Bloc(retbuffer)
                ' The strict 330 check applies only when the first reader has exactly one software
                ' and its name does not start with TLA. Example: one non-TLA software at version
                ' 320 fails.
                If UCase(Left(ssvbloc.Fields(5), 3)) <> "TLA" And Val(ssvbloc.Fields(4)) = 1 Then
                    If vlecteur < vlecteurr Then
                        Call DiagLog(False, "     Logiciel lecteur : " & vlecteur & " (Version incorrecte)", True)
                        DiagLecteur = False
                    Else
                        Call DiagLog(False, "     Logiciel lecteur : " & vlecteur & " (OK)", True)
                    End If
                Else
                    ' With no TLA or EI96 entry found, the version stays 0 and the log asks for a
                    ' manual check without failing the diagnostic.
                    If vlecteur = 0 Then
                        Call DiagLog(False, "     Logiciel lecteur : impossible de vérifier le logiciel lecteur", True)
                        Call DiagLog(False, "                        sur un lecteur TLA ou multi-applicatif.", True)
                        Call DiagLog(False, "                        Vous devez vérifier manuellement les numéros de", True)
                        Call DiagLog(False, "                        versions des logiciels installés dans le lecteur.", True)
                    Else
                        ' A TLA entry lowers the limit to 210. Example: version 320 with the TLA
                        ' flag passes, while the same version without it fails against 330.
                        If fCopyOnTRC220 Then
                            If vlecteur < v1386r Then
                                Call DiagLog(False, "     Logiciel lecteur : " & vlecteur & " (Version incorrecte)", True)
                                DiagLecteur = False
                            Else
                                Call DiagLog(False, "     Logiciel lecteur : " & vlecteur & " (OK)", True)
                            End If
                        Else
                            If vlecteur < vlecteurr Then
                                Call DiagLog(False, "     Logiciel lecteur : " & vlecteur & " (Version incorrecte)", True)
                                DiagLecteur = False
                            Else
                                Call DiagLog(False, "     Logiciel lecteur : " & vlecteur & " (OK)", True)
                            End If
                        End If
                    End If
                End If
            End If
        End If

        '   Verif de la date et de l'heure du lecteur
        Call DiagLog(False, "Vérification de la date et de l'heure du lecteur", True)
        ' The computer's time is formatted as yyyyMMddHHmm, the layout SpecDate expects, and is
        ' logged for comparison with the reader's time.
        Call DiagLog(False, "     Ordinateur : " & SpecDate(Now.ToString("yyyyMMddHHmm")), True)

        ' The date is written into the 255-character buffer, so it is trimmed before display.
        info = FISISV_LireDateLecteur(G_resVitale, datelecteur, 255)
        ' This one return code only adds a note that a PC/SC reader has no date; it does not fail
        ' the check.
        If info = 65315 Then
            Call DiagLog(False, " Pas de date et d'heure du lecteur dans un lecteur PC/SC", True)

        ElseIf info = 0 Then
            Call DiagLog(False, "     Lecteur : " & SpecDate(Trim(datelecteur)), True)

            ' Only the first eight characters, the yyyyMMdd part, are compared. Clocks on the same
            ' day pass whatever the hour, and a one-day difference fails even if it is only
            ' minutes.
            If Left(datelecteur, 8) <> Left(Now.ToString("yyyyMMddHHmm"), 8) Then
                Call DiagLog(False, "     Il y a trop une trop grande différence entre la date de votre lecteur et la date de votre ordinateur.", True)
                DiagLecteur = False
            Else
                Call DiagLog(False, "     (OK)", True)
            End If
        Else
            Call DiagLog(False, "     Impossible de vérifier la date et l'heure du lecteur", True)
            DiagLecteur = False
        End If

    End Function


    ''' <summary>
    ''' Fills free and total space for the drive named by the first letter of lettredisque, in K, M
    ''' and G units of 1024. Returns True when the API call succeeds; on a runtime error it returns
    ''' False and the outputs may be only partly set.
    ''' </summary>
    Public Function CalculerEspaceLibre(ByRef lettredisque As String, ByRef Klibre As Double, ByRef Mlibre As Double, ByRef Glibre As Double, ByRef Ktotal As Double, ByRef Mtotal As Double, ByRef Gtotal As Double) As Boolean
        Dim nSectorsPerCluster As Integer
        Dim nBytesPerSector As Integer
        Dim nNbFreeClusters As Integer
        Dim nNbTotalClusters As Integer
        Dim result As Integer

        On Error GoTo errgen

        ' Only the first character is used, so a full path such as a folder or file path resolves
        ' to the root of its drive.
        result = GetDiskFreeSpace(Left(lettredisque, 1) & ":\", nSectorsPerCluster, nBytesPerSector, nNbFreeClusters, nNbTotalClusters)

        ' Size in K is sectors per cluster × bytes per sector × clusters / 1024, rounded to a
        ' whole number through ToString("0"). Example: 8 × 512 × 1000 / 1024 = 4000 K, giving
        ' 3.90625 M and about 0.0038 G.
        Klibre = CDbl((nSectorsPerCluster * nBytesPerSector * (nNbFreeClusters / 1024)).ToString("0"))
        Ktotal = CDbl((nSectorsPerCluster * nBytesPerSector * (nNbTotalClusters / 1024)).ToString("0"))

        Mlibre = Klibre / 1024
        Mtotal = Ktotal / 1024

        Glibre = Mlibre / 1024
        Gtotal = Mtotal / 1024

        ' The API result decides the return value, while the sizes are still computed even when
        ' the call fails.
        CalculerEspaceLibre = (result <> 0)

        Exit Function

errgen:
        Exit Function

    End Function


    ' Description: Permet de tester une connexion au serveur SMTP
    ' Parametres : code et clé du professionnel de santé
    ' Retour : Retourne TRUE si tout c'est bien passé, FALSE dans le cas d'un probleme
    '---------------------------------------------------------------------------------
    Public Function DiagSMTP(ByRef codeps As String, ByRef cleps As String) As Boolean
        Dim inifile As String = ""
        Dim rc As Integer
        Dim smtpuser As String
        Dim smtppass As String
        Dim smtpserv As String
        Dim initemp As String = Space(255)
        Dim inistrdef As String = ""
        Dim MAILFROM As String
        Dim domaine As String

        ' Tests the SMTP account from the connection ini file: DNS lookup, TCP connect, greeting,
        ' then a scripted session. Three hard-coded server names get HELO, MAIL FROM and RCPT TO
        ' without options. Any other server gets optional EHLO, optional AUTH LOGIN, then MAIL
        ' FROM and RCPT TO with the ENVID and NOTIFY options when they are enabled. A failed step
        ' sets the result to False, but most steps still run so the log shows every problem.
        DiagSMTP = True

        ' Fills the section name and ini file path used by every profile read below.
        retrieveConnectionIniInfos(inifile, inistrdef, codeps, cleps)

        ' rc is the number of characters copied, so Left(initemp, rc) drops the buffer's padding.
        rc = GetPrivateProfileString(inifile, "SmtpServer", "", initemp, 255, inistrdef)
        smtpserv = Left(initemp, rc)

        ' recup de l'adresse d'envoi
        rc = GetPrivateProfileString(inifile, "MailAddr", "", initemp, 255, inistrdef)
        MAILFROM = Left(initemp, rc)

        ' Starting at -1 makes traitedata accept any first reply, the greeting, by moving to 0.
        DiagEtat = -1  'Init
        Call DiagLog(True, "Connexion au serveur : " & smtpserv, True)

        ' An empty server name fails at once; no socket is opened.
        If Len(Trim(smtpserv)) = 0 Then
            Call DiagLog(False, "ERREUR : serveur non défini", True)
            DiagSMTP = False
        Else
            Dim test As IPHostEntry
            Try
                ' The first lookup only checks that the name resolves. An exception or Nothing
                ' ends the test before any socket exists.
                test = System.Net.Dns.GetHostEntry(smtpserv)
                If test Is Nothing Then
                    Call DiagLog(False, "ERREUR : Impossible de se connecter au serveur (non connecte) " & smtpserv, True)
                    DiagSMTP = False
                    Exit Function
                End If
            Catch ex As Exception
                Call DiagLog(False, "ERREUR : Impossible de se connecter au serveur : " & ex.Message & " pour " & smtpserv, True)

                DiagSMTP = False
                Exit Function
            End Try

            ' The first address returned is used, and its address family chooses the socket type
            ' below.
            ipAddress = System.Net.Dns.GetHostEntry(smtpserv).AddressList(0)

            ' Création d'un flux IP
            Dim IP As System.Net.IPAddress
            IP = ipAddress

            ' The port comes from the smtpport key, with 25 by default.
            ipEndPoint = New IPEndPoint(IP, GetPrivateProfileint(inifile, "smtpport", 25, inistrdef))
            If ipAddress.AddressFamily = AddressFamily.InterNetwork Then
                ipsocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ElseIf ipAddress.AddressFamily = AddressFamily.InterNetworkV6 Then
                ipsocket = New Socket(AddressFamily.InterNetworkV6, SocketType.Stream, ProtocolType.Tcp)
            End If

            ' timeout de 10"
            ipsocket.ReceiveTimeout = 10000

            ' A connect failure closes the socket and ends the test, since none of the steps below
            ' can run.
            Try
                ipsocket.Connect(ipEndPoint)
            Catch ex As Exception
                Call DiagLog(False, "ERREUR : Impossible de se connecter au serveur " & smtpserv & vbCrLf & ex.Message, True)
                DiagSMTP = False
                ipsocket.Close()
                Exit Function
            End Try

            Application.DoEvents()

            ' This check runs after DoEvents in case the socket dropped right after connecting.
            If Not ipsocket.Connected Then
                Call DiagLog(False, "ERREUR : Impossible de se connecter au serveur (non connecte) " & smtpserv, True)
                DiagSMTP = False
                Exit Function
            End If

            ' Reads the greeting. If the receive fails, SMTPResponse closes the socket and
            ' DiagEtat stays -1, which the check below reports.
            SMTPResponse()

            ' Any state other than 0 means no greeting was read.
            If DiagEtat <> 0 Then
                Call DiagLog(False, "ERREUR : Impossible de se connecter au serveur " & smtpserv, True)

                If ipsocket.Connected() Then
                    ipsocket.Shutdown(SocketShutdown.Both)
                    ipsocket.Close()
                End If

                DiagSMTP = False
                Exit Function
            End If

            ' Cas général (hors serveurs spécifiques)
            If UCase(smtpserv) <> "SMTP.SANTE.WANADOO.FR" And UCase(smtpserv) <> "SMTP.SANTE.ORANGE.FR" And UCase(smtpserv) <> "MFSE.LIBERALIS.ORG" Then

                ' Identification SMTP
                If GetPrivateProfileint("Internet", "EHLO", 1, fisisv32ini) Then
                    ' The EHLO step runs only when the EHLO key of fisisv32ini is set, 1 by
                    ' default. State 10 moves to 11 only if the reply mentions DSN. The domain
                    ' comes from the Domain key, with localhost when nothing is read.
                    DiagEtat = 10
                    ' on recupère le nom de domaine, si vide, par defaut (historique), localhost
                    initemp = Space(255)
                    rc = GetPrivateProfileString(inifile, "Domain", "localhost", initemp, 255, inistrdef)
                    If rc > 0 Then
                        domaine = Left(initemp, rc)
                    Else
                        domaine = "localhost"
                    End If

                    Call DiagLog(False, "EHLO " & domaine, True)
                    SMTPSend("EHLO " & domaine & vbCrLf)

                    SMTPResponse()
                    ' A reply without DSN fails the test only when NOTIFY is enabled, since NOTIFY
                    ' needs that extension. Otherwise the reply is just logged.
                    If DiagEtat <> 11 Then
                        ' on previent simplement, car le serveur ne doit pas avertir qu'il supporte DSN
                        If GetPrivateProfileint("Internet", "NOTIFY", 0, fisisv32ini) Then
                            Call DiagLog(False, "", True)
                            Call DiagLog(False, "*** ATTENTION *** Ce serveur ne supporte pas les avis de non remise (DSN - Delivery Status Notification)", True)
                            Call DiagLog(False, "", True)
                            DiagSMTP = False
                        End If
                    End If
                End If

                Try
                    ' Some servers drop the connection after EHLO; nothing below can work then, so
                    ' the test ends here.
                    If Not ipsocket.Connected Then ' Si Ehlo déconnecte ...
                        DiagSMTP = False
                        ipsocket.Shutdown(SocketShutdown.Both)
                        ipsocket.Close()
                        Exit Function
                    End If

                Catch ex As Exception
                    ipsocket.Close()
                    Exit Function
                End Try

                ' Gestion du SMTP Login (si besoin)
                If iprotocole = 2 Then
                    ' AUTH LOGIN runs only when iprotocole is 2 and smtplogin is set. The states
                    ' go 20 → 21 on a 334 reply, 21 → 22 on 334 after the user name, and 22 → 23
                    ' on 235 after the password. Before each next step the state is forced to its
                    ' expected start, so each step is judged on its own reply even after an
                    ' earlier failure.
                    If GetPrivateProfileint(inifile, "smtplogin", 0, inistrdef) Then
                        DiagEtat = 20
                        Call DiagLog(False, "AUTH LOGIN", True)
                        SMTPSend("AUTH LOGIN" & vbCrLf)
                        SMTPResponse()

                        If DiagEtat = 21 Then
                        Else
                            Call DiagLog(False, "", True)
                            Call DiagLog(False, "*** ATTENTION *** Ce serveur ne supporte pas le login SMTP simple", True)
                            Call DiagLog(False, "", True)
                            DiagSMTP = False
                        End If
                        ' Gestion Login
                        DiagEtat = 21
                        rc = GetPrivateProfileString(inifile, "Smtpuser", "", initemp, 255, inistrdef)
                        smtpuser = Left(initemp, rc)

                        ' The user name is sent exactly as stored, as AUTH LOGIN expects base64,
                        ' and only its decoded form goes to the log.
                        Call DiagLog(False, Base64Decode(smtpuser, False), True)
                        SMTPSend(smtpuser & vbCrLf)
                        SMTPResponse()

                        If DiagEtat = 22 Then
                        Else
                            Call DiagLog(False, "", True)
                            Call DiagLog(False, "*** ATTENTION *** Ce serveur ne supporte pas le login SMTP simple", True)
                            Call DiagLog(False, "", True)
                            DiagSMTP = False
                        End If

                        DiagEtat = 22
                        rc = GetPrivateProfileString(inifile, "Smtppassword", "", initemp, 255, inistrdef)
                        smtppass = Left(initemp, rc)
                        ' The password is sent as stored, and the log shows only asterisks.
                        Call DiagLog(False, "********", True)
                        SMTPSend(smtppass & vbCrLf)
                        SMTPResponse()

                        If DiagEtat = 23 Then
                        Else
                            Call DiagLog(False, "", True)
                            Call DiagLog(False, "*** ATTENTION *** Ce serveur ne supporte pas le login SMTP simple", True)
                            Call DiagLog(False, "", True)
                            DiagSMTP = False
                        End If
                    End If
                End If

                ' Gestion du MAIL FROM
                DiagEtat = 11
                ' State 11 moves to 12 when the reply contains OK in any case or is exactly "250
                ' ". ENVID=TEST is appended only when the ENVID key of fisisv32ini is set.
                If GetPrivateProfileint("Internet", "ENVID", 0, fisisv32ini) Then
                    Call DiagLog(False, "MAIL FROM: <" & MAILFROM & "> ENVID=TEST", True)
                    SMTPSend("MAIL FROM: <" & MAILFROM & "> ENVID=TEST" & vbCrLf)
                Else
                    Call DiagLog(False, "MAIL FROM: <" & MAILFROM & ">", True)
                    SMTPSend("MAIL FROM: <" & MAILFROM & ">" & vbCrLf)
                End If

                SMTPResponse()
                ' On refusal the message depends on whether ENVID was sent. The test is already
                ' failed, but with ENVID the command is retried below without the option, so the
                ' log tells whether the option or the address was refused.
                If DiagEtat <> 12 Then
                    If GetPrivateProfileint("Internet", "ENVID", 0, fisisv32ini) Then
                        Call DiagLog(False, "", True)
                        Call DiagLog(False, "*** ATTENTION *** Vous n'êtes pas autorisé à envoyer des messages avec ce serveur", True)
                        Call DiagLog(False, "*** ATTENTION *** ou ce serveur ne supporte pas l'option ENVID - Modifiez vos paramètres SMTP avancés", True)
                        Call DiagLog(False, "", True)
                        DiagSMTP = False
                    Else
                        Call DiagLog(False, "", True)
                        Call DiagLog(False, "*** ERREUR *** Vous n'êtes pas autorisé à envoyer des messages avec ce serveur", True)
                        Call DiagLog(False, "*** ERREUR *** Vérifiez votre adresse de retour", True)
                        Call DiagLog(False, "", True)
                        DiagSMTP = False
                    End If
                    ' Retry of MAIL FROM without ENVID; a success here does not reset the result
                    ' to True.
                    If GetPrivateProfileint("Internet", "ENVID", 0, fisisv32ini) Then
                        DiagEtat = 11
                        Call DiagLog(False, "MAIL FROM: <" & MAILFROM & ">", True)
                        SMTPSend("MAIL FROM: <" & MAILFROM & ">" & vbCrLf)
                        SMTPResponse()

                        If DiagEtat = 12 Then
                        Else
                            Call DiagLog(False, "", True)
                            Call DiagLog(False, "*** ERREUR *** Vous n'êtes pas autorisé à envoyer des messages avec ce serveur", True)
                            Call DiagLog(False, "*** ERREUR *** Vérifiez votre adresse de retour", True)
                            Call DiagLog(False, "", True)
                            DiagSMTP = False
                        End If
                    End If
                End If

                ' A server can close after a refused MAIL FROM; RCPT TO is skipped then.
                If Not ipsocket.Connected Then
                    Call DiagLog(False, "Connexion Fermée", True)
                    DiagSMTP = False
                    Exit Function
                End If

                ' Gestion du RCPT TO
                DiagEtat = 11
                ' priorite a NOTIFY
                If GetPrivateProfileint("Internet", "NOTIFY", 0, fisisv32ini) Then
                    ' The recipient is a fixed test address built on ssvfse.domainedefaut, with
                    ' NOTIFY=FAILURE added when the NOTIFY key is set. It uses the same 11 → 12
                    ' check as MAIL FROM.
                    Call DiagLog(False, "RCPT TO: <01349@349.01." & ssvfse.domainedefaut & "> NOTIFY=FAILURE", True)
                    SMTPSend("RCPT TO: <01349@349.01." & ssvfse.domainedefaut & "> NOTIFY=FAILURE" & vbCrLf)
                Else
                    Call DiagLog(False, "RCPT TO: <01349@349.01." & ssvfse.domainedefaut & ">", True)
                    SMTPSend("RCPT TO: <01349@349.01." & ssvfse.domainedefaut & ">" & vbCrLf)
                End If

                SMTPResponse()
                ' The same pattern as MAIL FROM: if NOTIFY was sent and refused, RCPT TO is
                ' retried without it to tell an option refusal from a recipient refusal.
                If DiagEtat <> 12 Then
                    If GetPrivateProfileint("Internet", "NOTIFY", 0, fisisv32ini) Then
                        Call DiagLog(False, "", True)
                        Call DiagLog(False, "*** ATTENTION *** Vous n'êtes pas autorisé à envoyer des messages vers le RSS avec ce serveur", True)
                        Call DiagLog(False, "*** ATTENTION *** ou ce serveur ne supporte pas l'option NOTIFY - Modifiez vos paramètres SMTP avancés", True)
                        Call DiagLog(False, "", True)
                        DiagSMTP = False
                    Else
                        Call DiagLog(False, "", True)
                        Call DiagLog(False, "*** ERREUR *** Vous n'êtes pas autorisé à envoyer des messages vers le RSS avec ce serveur", True)
                        Call DiagLog(False, "", True)
                        DiagSMTP = False
                    End If
                    If Not ipsocket.Connected Then
                        Call DiagLog(False, "Connexion Fermée", True)
                        DiagSMTP = False
                        Exit Function
                    End If

                    ' Retry of RCPT TO without NOTIFY; the result stays False whatever the reply.
                    If GetPrivateProfileint("Internet", "NOTIFY", 0, fisisv32ini) Then
                        DiagEtat = 11
                        Call DiagLog(False, "RCPT TO: <01349@349.01." & ssvfse.domainedefaut & ">", True)
                        SMTPSend("RCPT TO: <01349@349.01." & ssvfse.domainedefaut & ">" & vbCrLf)
                        SMTPResponse()

                        If DiagEtat = 12 Then
                        Else
                            Call DiagLog(False, "", True)
                            Call DiagLog(False, "*** ERREUR *** Vous n'êtes pas autorisé à envoyer des messages vers le RSS avec ce serveur", True)
                            Call DiagLog(False, "", True)
                            DiagSMTP = False
                        End If
                    End If
                End If

            End If

            ' Gestion du HELO (serveurs spécifiques)
            If UCase(smtpserv) = "SMTP.SANTE.WANADOO.FR" Or UCase(smtpserv) = "SMTP.SANTE.ORANGE.FR" Or UCase(smtpserv) = "MFSE.LIBERALIS.ORG" Then
                ' The hard-coded servers skip EHLO and authentication. HELO starts at state 12 and
                ' needs a reply containing 250 to reach 13.
                DiagEtat = 12
                Call DiagLog(False, "HELO localhost", True)
                SMTPSend("HELO localhost" & vbCrLf)
                SMTPResponse()

                ' An empty Then branch means success; only the Else branch logs and fails.
                If DiagEtat = 13 Then
                Else
                    Call DiagLog(False, "", True)
                    Call DiagLog(False, "*** ERREUR *** Réponse du serveur incorrecte", True)
                    Call DiagLog(False, "", True)
                    DiagSMTP = False
                End If
                ' Gestion du MAIL FROM (serveurs spécifiques)
                DiagEtat = 11
                ' MAIL FROM and RCPT TO are sent here with no options; each needs an OK reply to
                ' move from 11 to 12.
                Call DiagLog(False, "MAIL FROM: <" & MAILFROM & ">", True)
                SMTPSend("MAIL FROM: <" & MAILFROM & ">" & vbCrLf)
                SMTPResponse()

                If DiagEtat = 12 Then
                Else
                    Call DiagLog(False, "", True)
                    Call DiagLog(False, "*** ERREUR *** Vous n'êtes pas autorisé à envoyer des messages avec ce serveur", True)
                    Call DiagLog(False, "*** ERREUR *** Vérifiez votre adresse de retour", True)
                    Call DiagLog(False, "", True)
                    DiagSMTP = False
                End If

                ' Gestion du RCPT TO (serveurs spécifiques)
                DiagEtat = 11
                Call DiagLog(False, "RCPT TO: <01349@349.01." & ssvfse.domainedefaut & ">", True)
                SMTPSend("RCPT TO: <01349@349.01." & ssvfse.domainedefaut & ">" & vbCrLf)
                SMTPResponse()

                If DiagEtat = 12 Then
                Else
                    Call DiagLog(False, "", True)
                    Call DiagLog(False, "*** ERREUR *** Vous n'êtes pas autorisé à envoyer des messages vers le RSS avec ce serveur", True)
                    Call DiagLog(False, "", True)
                    DiagSMTP = False
                End If
            End If

            ' The session ends without QUIT: the socket is shut down and closed if it is still
            ' connected. A dropped connection is logged and fails the test.
            If Not ipsocket.Connected Then
                Call DiagLog(False, "Connexion Fermée", True)
                DiagSMTP = False
            Else
                ipsocket.Shutdown(SocketShutdown.Both)
                ipsocket.Close()
            End If
        End If

    End Function


    ''' <summary>
    ''' Tests the POP or IMAP account with PopInterface in diagnostic mode, reading all its settings
    ''' from the connection ini file. Returns True only when setup and lancerDiagnostic finish
    ''' without an exception. Its trace goes through PopInterface, and errors go to this module's
    ''' log without truncating it.
    ''' </summary>
    Public Function DiagPOP(ByRef codeps As String, ByRef cleps As String) As Boolean
        Dim inifile As String = ""
        Dim rc As Integer
        Dim Popuser As String
        Dim Poppswd As String
        Dim Popserv As String
        Dim initemp As String = Space(255)
        Dim inistrdef As String = ""

        Dim res As Boolean

        ' Fills the section name and ini file path used by every profile read below.
        retrieveConnectionIniInfos(inifile, inistrdef, codeps, cleps)

        rc = GetPrivateProfileString(inifile, "Pop3Server", "", initemp, 255, inistrdef)
        Popserv = Left(initemp, rc)

        Dim Popport As Integer = GetPrivateProfileint(inifile, "Pop3ServerPort", 110, inistrdef)

        Dim useSSL As Integer = GetPrivateProfileint(inifile, "PopUseSSL", 0, inistrdef)

        ' recup du login
        rc = GetPrivateProfileString(inifile, "Pop3Login", "", initemp, 255, inistrdef)
        ' When the Pop3Login key is empty, the login is read from the Pop3Login.Inactif key
        ' instead.
        If rc = 0 Then
            rc = GetPrivateProfileString(inifile, "Pop3Login.Inactif", "", initemp, 255, inistrdef)
        End If
        Popuser = Left(initemp, rc)

        rc = GetPrivateProfileString(inifile, "Pop3Password", "", initemp, 255, inistrdef)
        Poppswd = Left(initemp, rc)

        ' True only when the key's value is exactly 1. It is passed to the POP setup only; the
        ' IMAP setup does not take it.
        Dim ignorerValidationCertificat As Boolean = CBool(IIf(GetPrivateProfileint(inifile, "ForcerValidationCertificats", 0, inistrdef) = 1, True, False))

        ' The key holds the enum value as an integer, with Auto by default, and is cast back
        ' below.
        Dim authenticationMethodValue As Integer = GetPrivateProfileint(inifile, "PopAuthenticationMethod", OpenPop.Pop3.AuthenticationMethod.Auto, inistrdef)

        Dim popmgr As PopInterface = New PopInterface()

        ' Both fields must be set before initialisation so the client writes to the diagnostic
        ' file.
        popmgr.modeDiagnostic = True
        popmgr.DiagFichier = DiagFichier

        Try
            Dim popUseImap As Integer = GetPrivateProfileint(inifile, "useIMAP", 0, inistrdef)

            ' A useIMAP value of 0 selects POP; any other value selects IMAP with the same server,
            ' port, SSL and credentials.
            If popUseImap = 0 Then
                interface_entree_generale_librairie.Log("initialiserClientPOP ini = " & inistrdef & " popUseImap = " & popUseImap)
                popmgr.initialiserClientPOP(Popserv, Popport, truesiun(useSSL), Popuser, Poppswd, CType(authenticationMethodValue, OpenPop.Pop3.AuthenticationMethod), ignorerValidationCertificat)
            Else
                interface_entree_generale_librairie.Log("initialiserClientIMAP ini = " & inistrdef & " popUseImap = " & popUseImap)
                popmgr.initialiserClientIMAP(Popserv, Popport, truesiun(useSSL), Popuser, Poppswd, CType(authenticationMethodValue, OpenPop.Pop3.AuthenticationMethod))
            End If

            ' Finally frees the client even when the diagnostic throws; the exception then reaches
            ' the outer Catch, which logs it with its stack trace.
            Try
                popmgr.lancerDiagnostic()
            Finally
                popmgr.disposeClient()
            End Try

            ' Reached only when setup and diagnostic both returned without throwing.
            res = True
        Catch ex As Exception
            DiagLog(False, ex.Message & vbCrLf & ex.StackTrace, True)
            res = False
        End Try

        Return res
    End Function


    ''' <summary>
    ''' Waits up to nsec seconds, or less if DiagEtat reaches etat first, pumping window messages so
    ''' the interface stays responsive.
    ''' </summary>
    Public Sub DiagWait(ByRef nsec As Short, ByRef etat As Short)
        Dim temporaire, heuredepart As Date

        ' The deadline is fixed once. Example: nsec = 10 ends the loop ten seconds later at most,
        ' sooner if etat is reached.
        heuredepart = DateAdd(DateInterval.Second, CDbl(nsec), Now)

        ' Do … Loop While runs the body at least once, so even nsec = 0 pumps messages once.
        Do
            Application.DoEvents()

            temporaire = Now

        Loop While (temporaire < heuredepart) And (DiagEtat <> etat)

    End Sub

    ''' <summary>
    ''' Turns a yyyyMMddHHmm string into dd/MM/yyyy HH:mm: characters 7–8 give the day, 5–6 the
    ''' month, 1–4 the year, 9–10 the hour and 11–12 the minute. Shorter input leaves the missing
    ''' parts empty because Mid returns an empty string past the end.
    ''' </summary>
    Public Function SpecDate(ByRef p As String) As String
        SpecDate = Mid(p, 7, 2) & "/" & Mid(p, 5, 2) & "/" & Mid(p, 1, 4) & " " & Mid(p, 9, 2) & ":" & Mid(p, 11, 2)
    End Function


    '----------------------------------------------------------------------
    '                     Diagnostic de la configuration
    '----------------------------------------------------------------------
    Public Function DiagDisque() As Boolean
        ' Checks the mailbox folder tree and the free space on four drives: mailbox, database,
        ' system and temporary. Any drive under its limit sets the result to False, and every
        ' check still runs.
        Dim count As Integer
        Dim p As String
        Dim filename As String
        Dim listsub As Integer
        Dim listrep As String = Space(1000)
        Dim rc As Integer
        Dim i As Integer
        Dim FoldersList() As String = Nothing
        Dim retcode As Integer

        Dim KibiLib As Double
        Dim MebiLib As Double
        Dim GibiLib As Double
        Dim KibiTot As Double
        Dim MebiTot As Double
        Dim GibiTot As Double

        ' Resume Next makes a failing statement skip ahead, so the report continues with whatever
        ' values are left in the variables.
        On Error Resume Next

        DiagDisque = True

        Application.DoEvents()
        ' The first message truncates the log, so this check starts a new trace.
        Call DiagLog(True, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "Vérification du système de fichiers", True)

        ' Comptage des fichiers des boîtes aux lettres
        rc = GetPrivateProfileString("general", "balpath", "C:\TransCAM\BAL\", listrep, 1000, tcecini)

        ' rc trims the buffer to the characters read; the backslash is added so folder names can
        ' be appended below.
        p = Left(listrep, rc)

        If Right(p, 1) <> "\" Then p = p & "\"

        Dim nbfic As Integer = 0
        Dim nbdir As Integer = 0

        ' Counts the whole tree under the mailbox root. nbdir starts at 0 for the root, so the
        ' reported folder count excludes the root itself.
        CompterFichiers(p, nbfic, nbdir)
        Call DiagLog(False, " ", True)

        Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "Répertoire " & p & " : " & CStr(nbfic) & " fichier(s), " & CStr(nbdir) & " dossier(s)", True)

        ' Top-level subfolders are collected before any counting because CompterFichiers calls
        ' Dir$ with a path, which would restart this enumeration.
        filename = Dir$(p, FileAttribute.Directory)

        While Len(filename) > 0

            If filename <> "." And filename <> ".." Then
                count = count + 1
                ReDim Preserve FoldersList(count)
                FoldersList(count) = filename
            End If

            filename = Dir$()
        End While

        For i = 1 To count
            listsub = 0
            nbdir = 0

            ' Each mailbox count includes files in its nested subfolders. nbdir is reset first so
            ' that -1 afterwards means the entry was a file or could not be listed.
            CompterFichiers(p & FoldersList(i), listsub, nbdir)

            ' Entries that come back with -1 are left out of the report; these include files that
            ' Dir$ returned with the Directory attribute.
            If nbdir <> -1 Then
                Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "    Boîte aux lettres " & FoldersList(i) & " : " & CStr(listsub) & " fichier(s)", True)
            End If
        Next

        Call DiagLog(False, " ", True)

        Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "Répertoire " & p, True)
        ' The space figures are overwritten by each of the four checks, and the return value is
        ' not tested.
        retcode = CalculerEspaceLibre(Left(p, 1), KibiLib, MebiLib, GibiLib, KibiTot, MebiTot, GibiTot)

        ' A total of exactly 2 G is reported as "more than 2 Go", and a free figure of exactly 2
        ' is shown the same way. Any other total gets exact figures and a free percentage.
        ' Example: 5000 M free of 20000 M logs 25%.
        If GibiTot = 2 Then
            If GibiLib = 2 Then
                Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace libre      : Supérieur à 2 Go", True)
            Else
                Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace libre      : " & MebiLib & " Mo (" & GibiLib & " Go)", True)
            End If
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace total      : Supérieur à 2 Go", True)
        Else
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace libre      : " & MebiLib & " Mo (" & GibiLib & " Go)", True)
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace total      : " & MebiTot & " Mo (" & GibiTot & " Go)", True)
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Pourcentage libre : " & CInt((MebiLib * 100) / MebiTot).ToString("0") & "%", True)
        End If
        ' The mailbox drive needs at least 100 M free. Example: 80 M logs the warning and fails
        ' the diagnostic.
        If MebiLib < 100 Then
            Call DiagLog(False, "      ATTENTION : espace libre insuffisant", True)
            DiagDisque = False
        End If

        ' Vérification de l'espace libre sur le disque où se trouvent les BDD.

        rc = GetPrivateProfileString("general", "basefactu", "c:\TransCAM\bd\sesam32.mdb", listrep, 1000, tcecini)

        ' Only the first letter of the database path is used, to find its drive; the database file
        ' itself is not checked.
        Call DiagLog(False, " ", True)
        Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "Répertoire des bases de données TransCAM", True)
        ' Same reporting and 100 M limit as the mailbox drive.
        retcode = CalculerEspaceLibre(Left(listrep, 1), KibiLib, MebiLib, GibiLib, KibiTot, MebiTot, GibiTot)

        If GibiTot = 2 Then
            If GibiLib = 2 Then
                Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace libre      : Supérieur à 2 Go", True)
            Else
                Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace libre      : " & MebiLib & " Mo (" & GibiLib & " Go)", True)
            End If
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace total      : Supérieur à 2 Go", True)
        Else
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace libre      : " & MebiLib & " Mo (" & GibiLib & " Go)", True)
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace total      : " & MebiTot & " Mo (" & GibiTot & " Go)", True)
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Pourcentage libre : " & CInt((MebiLib * 100) / MebiTot).ToString("0") & "%", True)
        End If
        If MebiLib < 100 Then
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      ATTENTION : espace libre insuffisant", True)
            DiagDisque = False
        End If

        ' Vérification de l'espace libre sur le disque système.
        retcode = GetWindowsDirectory(listrep, 100)

        Call DiagLog(False, " ", True)
        Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "Disque SYSTEME " & Left(listrep, 1) & ": ", True)
        ' The drive letter is the first character of the Windows directory; this drive needs 200
        ' M, twice the limit of the others.
        retcode = CalculerEspaceLibre(Left(listrep, 1), KibiLib, MebiLib, GibiLib, KibiTot, MebiTot, GibiTot)

        If GibiTot = 2 Then
            If GibiLib = 2 Then
                Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace libre      : Supérieur à 2 Go", True)
            Else
                Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace libre      : " & MebiLib & " Mo (" & GibiLib & " Go)", True)
            End If
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace total      : Supérieur à 2 Go", True)
        Else
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace libre      : " & MebiLib & " Mo (" & GibiLib & " Go)", True)
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace total      : " & MebiTot & " Mo (" & GibiTot & " Go)", True)
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Pourcentage libre : " & CInt((MebiLib * 100) / MebiTot).ToString("0") & "%", True)
        End If

        If MebiLib < 200 Then
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      ATTENTION : l'espace libre sur votre disque système est insuffisant", True)
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "                  ce qui risque de diminuer les performances du système.", True)
            DiagDisque = False
        End If

        ' Rq : GetTempPath renvoie le répertoire TEMP ou TMP
        ' Vérification de l'espace libre sur le repertoire temporaire.
        GetTempPath(1000, listrep)

        Call DiagLog(False, " ", True)

        ' StringFromBuffer gives the readable path for the log, while the drive check uses only
        ' the first character of the raw buffer.
        Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "Répertoire temporaire " + StringFromBuffer(listrep), True)
        ' Same reporting and 100 M limit for the temporary folder's drive.
        retcode = CalculerEspaceLibre(Left(listrep, 1), KibiLib, MebiLib, GibiLib, KibiTot, MebiTot, GibiTot)

        If GibiTot = 2 Then
            If GibiLib = 2 Then
                Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace libre      : Supérieur à 2 Go", True)
            Else
                Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace libre      : " & MebiLib & " Mo (" & GibiLib & " Go)", True)
            End If
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace total      : Supérieur à 2 Go", True)
        Else
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace libre      : " & MebiLib & " Mo (" & GibiLib & " Go)", True)
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Espace total      : " & MebiTot & " Mo (" & GibiTot & " Go)", True)
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      Pourcentage libre : " & CInt((MebiLib * 100) / MebiTot).ToString("0") & "%", True)
        End If
        If MebiLib < 100 Then
            Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "      ATTENTION : espace libre insuffisant", True)
            DiagDisque = False
        End If

        Call DiagLog(False, " ", True)
        Call DiagLog(False, DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss  ") + "Fin vérification du système de fichiers", True)

    End Function


#Region "ssock & pop"
    ''' <summary>
    ''' Sends one SMTP command on ipsocket. On any exception it shuts down and closes the socket and
    ''' returns False. The next SMTPResponse then fails on the closed socket, which leaves DiagEtat
    ''' unchanged so the caller's check reports the step.
    ''' </summary>
    Private Function SMTPSend(ByVal strMsg As String) As Boolean
        Try
            ' ASCII encoding turns every non-ASCII character into '?', so addresses and
            ' credentials must be plain ASCII to arrive intact.
            Dim bsOut As Byte() = ASCIIEncoding.ASCII.GetBytes(strMsg.ToCharArray())

            ' Envoi
            ipsocket.Send(bsOut, bsOut.Length, 0)
            Return True
        Catch e As Exception
            ' Shutdown is called only on a connected socket; Close runs in both cases.
            If ipsocket.Connected Then ipsocket.Shutdown(SocketShutdown.Both)
            ipsocket.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads one reply with a single Receive of up to 20001 bytes and passes it to traitedata. A
    ''' timeout or socket error is logged and closes the socket, and DiagEtat stays as it was.
    ''' </summary>
    Private Sub SMTPResponse()
        Dim bRecv(20000) As Byte
        Dim sRecv As String = vbNullString

        Try
            ' Blocks for at most the 10-second ReceiveTimeout set in DiagSMTP; a timeout ends up
            ' in the Catch.
            Dim lenght As Integer = ipsocket.Receive(bRecv, bRecv.Length, 0)
            ' Conversion des donnees en String
            sRecv = ASCIIEncoding.ASCII.GetString(bRecv, 0, lenght)
            ' The reply's length in characters is passed as size.
            Call traitedata(sRecv, Len(sRecv))
        Catch e As Exception
            Call DiagLog(False, "SMTPResponse Error: " & e.ToString, True)
            If ipsocket.Connected Then ipsocket.Shutdown(SocketShutdown.Both)
            ipsocket.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Logs one server reply, strips its trailing CR and LF, then moves DiagEtat forward when the
    ''' reply matches the current state. POP-style states 0–4 check "+OK" and a final "."; SMTP
    ''' states 10–23 check reply codes or keywords. When a reply does not match, the state stays as
    ''' it is.
    ''' </summary>
    Public Sub traitedata(ByVal buffer As String, ByVal size As Integer)
        Dim msglength As Integer
        Dim msgtrace As String
        Dim p As Integer

        If size > 65000 Then
            msglength = 65000
        Else
            msglength = size
        End If

        ' supprimer les CRLF à la fin
        msgtrace = Trim(buffer)
        ' The reply is logged before CR and LF are removed; Trim removes only spaces, so the
        ' reply's own line break ends the log line.
        Call DiagLog(False, msgtrace, False)

        p = Len(msgtrace)

        ' Trailing CR (13) and LF (10) characters are removed one at a time from the end, stopping
        ' at the first other character. This way Right(msgtrace, 1) below sees the real last
        ' character.
        For msglength = p To 1 Step -1
            Select Case Asc(Right(msgtrace, 1))
                Case 10
                    msgtrace = Left(msgtrace, Len(msgtrace) - 1)
                Case 13
                    msgtrace = Left(msgtrace, Len(msgtrace) - 1)
                Case Else
                    GoTo sortie
            End Select
        Next

sortie:

        ' Each case only ever moves the state up by one; cases 4 to 9 change nothing.
        Select Case DiagEtat
            ' The greeting is accepted whatever its content: -1 becomes 0 on any reply.
            Case -1
                DiagEtat = 0
                Exit Sub
            Case 0
                ' Option Compare Text makes this test match "+ok" as well.
                If Left(msgtrace, 3) = "+OK" Then DiagEtat = 1
            Case 1
                If Left(msgtrace, 3) = "+OK" Then
                    ' The count is read from the text after "+OK ". Example: "+OK 3" gives 3.
                    If iprotocole = 1 Then DiagNbMsg = Val(Mid(msgtrace, 5))
                    DiagEtat = 2
                End If
            Case 2
                If Left(msgtrace, 3) = "+OK" Then
                    If iprotocole <> 1 Then
                        ' In state 2 the count is set only for other protocols, and is 0 when the
                        ' text after "+OK " is not numeric. The state moves to 3 only once a reply
                        ' ends with the "." terminator.
                        If IsNumeric(Mid(msgtrace, 5)) Then
                            DiagNbMsg = Val(Mid(msgtrace, 5))
                        Else
                            DiagNbMsg = 0
                        End If
                    End If
                End If
                ' A reply whose last character, after stripping, is "." ends a multi-line answer.
                If Right(msgtrace, 1) = "." Then DiagEtat = 3
            Case 3
                If Right(msgtrace, 1) = "." Then DiagEtat = 4
            Case 10
                ' After EHLO, any mention of DSN, in any case, moves 10 to 11.
                If InStr(UCase(msgtrace), "DSN") Then DiagEtat = 11
            Case 11
                ' Any OK in the reply, or exactly "250 ", moves 11 to 12. Example: "250 2.1.0 Ok"
                ' matches through its Ok.
                If InStr(UCase(msgtrace), "OK") <> 0 Or msgtrace = "250 " Then DiagEtat = 12
            Case 12
                If InStr(UCase(msgtrace), "250") Then DiagEtat = 13
            Case 20
                ' AUTH LOGIN steps: a 334 challenge moves 20 to 21 and 21 to 22, and a 235
                ' acceptance moves 22 to 23. InStr finds the code anywhere in the reply, not only
                ' at its start.
                If InStr(UCase(msgtrace), "334") Then DiagEtat = 21
            Case 21
                If InStr(UCase(msgtrace), "334") Then DiagEtat = 22
            Case 22
                If InStr(UCase(msgtrace), "235") Then DiagEtat = 23
            Case 4
            Case 5
            Case 6
            Case 7
            Case 8
            Case 9
        End Select

    End Sub

#End Region

End Module
End Namespace
