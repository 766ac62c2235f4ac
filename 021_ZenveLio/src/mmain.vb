' Starts up a Sesam-Vitale card-reader client. initialiser_librairie runs a fixed sequence: it
' prepares the UI library, resolves the tcsoin and fisisv32 ini paths into module globals, checks
' the FISISV32 library and the reader, opens the DAO databases, asks for the card PIN, reads
' further options and then applies post-start updates. Routines share state through globals such
' as tcecini, fisisv32ini, bdd and situcps(situec), so the ini paths must be set before any
' profile read and the databases opened before any tariff or parameter lookup. The remaining
' routines are helpers: ini readers with defaults, tariff queries, tab ordering, process and shell
' utilities, and one-time option prompts. Option Compare Text makes string =, <>, InStr and Select
' Case comparisons case-insensitive throughout.
Option Compare Text

Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports DAO
Imports Teleservices
Imports TLSi_AssertionLibrary2.cps

Namespace ZenveLio
''' <summary>
''' Every member of a Module is shared, so the public fields below act as process-wide state: a
''' value one routine assigns is seen by every other caller.
''' </summary>
Public Module Mmain

    ''' <summary>
    ''' Filled by LireParametresCPS from the rescps2 key of the given ini file; it defaults to the
    ''' value already chosen for G_resCPS.
    ''' </summary>
    Public G_resCPS2 As String
    ''' <summary>
    ''' Path of the sesam ini, read from fisisv32.ini by initialiserLecteur. VerificationSysteme
    ''' later reads the SRT table directory from this file, so initialiserLecteur must run first.
    ''' When the key is missing, the profile API returns the default bare name, which Windows
    ''' resolves in its own directory.
    ''' </summary>
    Public sesamini As String
    ''' <summary>
    ''' Second sesam ini path, read the same way. VerificationSysteme copies the first path into
    ''' this key when only the first one is present.
    ''' </summary>
    Public sesamini2 As String
    Public parentRect As Rectangle

    Public Const WM_CLOSE As Integer = &H10

    ''' <summary>
    ''' Decoded blocks 0 and 1 of the reader configuration, stored by VerificationSysteme after
    ''' FISISV_RecupStruct succeeds. They stay unset when verification is disabled or the
    ''' configuration read fails.
    ''' </summary>
    Public Configuration1 As Teleservices.Structures_publiques_services.SSVBloc
    Public Configuration2 As Teleservices.Structures_publiques_services.SSVBloc

    ''' <summary>
    ''' Filled by initialiserBases from the normeretour key, whose default is 580 when the key is
    ''' absent.
    ''' </summary>
    Public psnormeretour As String

    ''' <summary>
    ''' Win32 entry points declared with Integer handles and process IDs. The A aliases take VB
    ''' strings marshalled as single-byte text. PROCESSENTRY32 at the end of the module is the
    ''' record these toolhelp calls fill.
    ''' </summary>
    Public Declare Function ProcessFirst Lib "kernel32" Alias "Process32First" (ByVal hSnapshot As Integer, ByRef uProcess As PROCESSENTRY32) As Integer
    Public Declare Function ProcessNext Lib "kernel32" Alias "Process32Next" (ByVal hSnapshot As Integer, ByRef uProcess As PROCESSENTRY32) As Integer
    Public Declare Function CreateToolhelpSnapshot Lib "kernel32" Alias "CreateToolhelp32Snapshot" (ByVal lFlags As Integer, ByRef lProcessID As Integer) As Integer
    Public Declare Function TerminateProcess Lib "kernel32" (ByVal ApphProcess As Integer, ByVal uExitCode As Integer) As Integer
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As String) As Integer
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Public Declare Function ShowWindow Lib "user32" Alias "ShowWindow" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    ''' <summary>
    ''' Used by the ini path resolvers. It writes the Windows directory into a preallocated buffer
    ''' and returns the number of characters written, which is why callers pass Space(255) and keep
    ''' Left(buffer, count).
    ''' </summary>
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function SetFileAttributes Lib "kernel32" Alias "SetFileAttributesA" (ByVal lpFileName As String, ByVal dwFileAttributes As Integer) As Integer

    ''' <summary>
    ''' Bit flags for SetFileAttributes that combine with Or; for example HIDDEN Or READONLY gives
    ''' &amp;H3.
    ''' </summary>
    Public Const FILE_ATTRIBUTE_ARCHIVE = &H20
    Public Const FILE_ATTRIBUTE_COMPRESSED = &H800
    Public Const FILE_ATTRIBUTE_DIRECTORY = &H10
    Public Const FILE_ATTRIBUTE_HIDDEN = &H2
    Public Const FILE_ATTRIBUTE_READONLY = &H1
    Public Const FILE_ATTRIBUTE_SYSTEM = &H4
    Public Const FILE_ATTRIBUTE_TEMPORARY = &H100

    ''' <summary>
    ''' Must run first in startup. It creates the teleservices library object once, shows the wait
    ''' message and warns about an old framework. It then sets DAO engine options before
    ''' initialiserBases opens any database, checks the system date format and prepares the patient
    ''' slots. None of its checks aborts startup; each one only warns or logs.
    ''' </summary>
    Public Sub initialiserLibrairie_AvantBase()
        ' The guard keeps an existing library instance, so running initialisation again does not
        ' rebuild the entry callback.
        If (teleservices_librairie Is Nothing) Then
            Dim cb As New Interface_teleservices_entree()
            interface_entree_TLSI.initialiser_librairie(cb)
        End If

        interface_librairie.montrerMessageAttente(True)
        interface_librairie.afficherMessageAttente("Démarrage en cours")

        ' A failed framework check only warns, and startup continues.
        If (Not interface_entree_generale_librairie.TesterVersionFramework()) Then
            teleservices_librairie.afficherPopUp("Attention version du framework .NET < à la version 4.6.2, certains téléservices peuvent ne pas s'executer correctement", popupErreurType.attention)
        End If

        Try
            ' Pumping messages here lets the wait message paint before the blocking DAO calls
            ' start.
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor

            ' Option identifiers are passed as raw numbers. Any exception is only logged, and
            ' options not yet applied keep the engine defaults.
            DAODBEngine_definst.SetOption(6, 120000)
            DAODBEngine_definst.SetOption(61, 0)
            DAODBEngine_definst.SetOption(60, 2000)
            DAODBEngine_definst.SetOption(57, 100)
            DAODBEngine_definst.SetOption(58, "Yes")
            DAODBEngine_definst.SetOption(59, "No")
            DAODBEngine_definst.SetOption(8, 0)
            DAODBEngine_definst.SetOption(62, 30000)
            DAODBEngine_definst.SetOption(63, 2000)
            DAODBEngine_definst.SetOption(66, 20000)
        Catch e As Exception
            interface_entree_generale_librairie.Log(e.Message)
        End Try

        ' A day-first literal whose day exceeds 12 parses only when the system locale reads dates
        ' day first. IsDate returning False therefore reveals a month-first locale, and the user
        ' is only warned.
        If (Not IsDate("31/12/2000")) Then
            teleservices_librairie.afficherPopUp("Format de date systeme incompatible, veuillez utiliser un format de date francais", popupErreurType.attention)
        End If
        ' Fills indices 0 to 19 of patient with fresh donnpatass objects, so code working in that
        ' range never meets an empty slot.
        For indice As Integer = 0 To 19
            patient(indice) = New donnpatass
        Next indice
    End Sub
    ''' <summary>
    ''' Second half of startup, run by initialiser_librairie only after the databases opened. It
    ''' hands bdd to the update assistant, applies delivered table and orgadest files and launches
    ''' the updater. It then shows the general/message text from the tcsoin ini, checks the clock
    ''' against the executable date, loads the alignment date and loads the city list.
    ''' </summary>
    Public Sub initialiserLibrairie_ApresBase()

        ' Must follow initialiserBases, because bdd is only assigned there.
        mAssistantMaj.bddHistorique = bdd
        interface_entree_generale_librairie.Log("miseajour_manuelle_autres_fichiers")
        miseajour_manuelle_autres_fichiers()

        interface_entree_generale_librairie.Log("Lancement des MAJ automatiques")
        interface_librairie.afficherMessageAttente("Lancement des MAJ automatiques")
        Application.DoEvents()
        Lancement_FISImaj()
        ' GetPrivateProfileString returns the number of characters copied into the 500-space
        ' buffer, and Left(temp, l) drops the padding. A missing or empty key gives 0, so nothing
        ' is shown.
        Dim temp As New String(" "c, 500)

        Dim l As Integer = GetPrivateProfileString("general", "message", "", temp, 500, tcecini)
        If l > 0 Then
            teleservices_librairie.afficherPopUp(Left(temp, l), popupErreurType.informationnelle)
        End If

        ' Dir returns an empty string when the executable is missing, which keeps FileDateTime
        ' from raising. An executable time later than Now means the system clock is behind; for
        ' example, a file stamped tomorrow triggers the warning with today's date.
        If Dir(My.Application.Info.DirectoryPath & "\transcam.exe") <> "" Then
            If IsDate(FileDateTime(My.Application.Info.DirectoryPath & "\transcam.exe")) Then
                If FileDateTime(My.Application.Info.DirectoryPath & "\transcam.exe") > Now Then
                    teleservices_librairie.afficherPopUp("Attention la date du jour est antérieure à la date du programme !" & vbLf & vbCr & "Date du jour : " + Now.ToString("dd/MM/yyyy"), popupErreurType.attention)
                End If
            End If

        End If

        'IFPM 7111
        Dim messagp3 As String = Space(250)
        Dim lp3 As Integer
        ' The value read sets datealignementampi in one of four ways. Unparseable text gives the
        ' fixed default. A date after the later limit is replaced by that default with a warning.
        ' A date after the earlier limit and up to the later one is kept silently. A date on or
        ' before the earlier limit is kept but flagged as early.
        lp3 = GetPrivateProfileString("options", "datealignementampi", "01/01/2001", messagp3, 250, tcecini)
        Dim messagp3l As String
        messagp3l = Left(messagp3, lp3)

        If IsDate(messagp3l) Then
            If CDate(messagp3l) > CDate("31/12/2000") Then
                If CDate(messagp3l) > CDate("31/12/2001") Then
                    teleservices_librairie.afficherPopUp("La date d'alignement AMPI semble incorrecte : on prend 01/01/2001", popupErreurType.attention)
                    datealignementampi = "01/01/2001"
                Else
                    datealignementampi = CDate(messagp3l)
                End If
            Else
                datealignementampi = CDate(messagp3l)
                teleservices_librairie.afficherPopUp("Attention la date d'alignement de l'AMPI semble précoce", popupErreurType.attention)
            End If
        Else
            datealignementampi = "01/01/2001"
        End If
        'fin IFPM 7111

        Try
            ' Any failure while loading the city list is swallowed, so startup still reports
            ' success.
            mResources.charger_villes()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole startup and returns False at the first failing stage; ApresBase runs only
    ''' after every stage succeeded. The parent interface is stored first because later stages show
    ''' wait messages through it. Both ini paths are resolved before any stage reads them, and the
    ''' PIN request comes after the reader check that sets pasdelecteur.
    ''' </summary>
    Public Function initialiser_librairie(ByVal interfaceParente As Formsoin_interface) As Boolean
        interface_librairie = interfaceParente

        initialiserLibrairie_AvantBase()

        interface_entree_generale_librairie.Log("charger_donnees_initiales")

        Dim reussite As Boolean
        Try
            ' The tcsoin ini is resolved first, then the fisisv32 ini; initialiserLecteur and
            ' VerificationSysteme read keys through both globals.
            recupererCheminTcSoinIni()
            recupererCheminFisisv32Ini()
            ' AndAlso stops before initialiserBases when the reader or system check fails, so no
            ' database is opened in that case.
            reussite = initialiserLecteur() AndAlso initialiserBases()

            If (Not reussite) Then
                Return False
            End If
            demanderCodePinLecteur()
            reussite = initialiserAutresParametres()
            If (Not reussite) Then
                Return False
            End If
        Catch ex As Exception
            ' Any exception from these stages is shown with its stack trace and becomes a False
            ' result rather than propagating to the caller.
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try

        initialiserLibrairie_ApresBase()
        Return True
    End Function

    ''' <summary>
    ''' Writes valmem into the named field only when it differs from the stored value, so an
    ''' unchanged value leaves the record untouched. The stored value first goes through a helper
    ''' chosen by valmem's runtime type: fonctionsCommunes.zerosinull for Short,
    ''' accesbd32.zerorsinull for Double and fonctionsCommunes.videsinull for anything else. rs and
    ''' Champ are late-bound.
    ''' </summary>
    Public Sub majchampbdd(ByRef rs As Object, ByRef Champ As Object, ByRef valmem As Object)
        If TypeOf valmem Is Short Then
            If fonctionsCommunes.zerosinull(rs.Fields(Champ)) <> valmem Then
                rs.Fields(Champ) = valmem
            End If
        ElseIf TypeOf valmem Is Double Then
            If accesbd32.zerorsinull(rs.Fields(Champ)) <> valmem Then
                rs.Fields(Champ) = valmem
            End If
        Else
            If fonctionsCommunes.videsinull(rs.Fields(Champ)) <> valmem Then
                rs.Fields(Champ) = valmem
            End If
        End If
    End Sub


    ''' <summary>
    ''' Checks and starts the reader stack, returning True only when startup may continue. It aligns
    ''' the sesam ini keys and returns early when verification is disabled. Otherwise it requires a
    ''' minimum FISISV32 version, initialises the SRT and STS libraries, reads the reader
    ''' configuration with reinitialisation and one retry, and compares component and reader
    ''' software versions against minimums. It ends by seeding display keys in fisisv32.ini. Every
    ''' path that returns False first calls Fisisv32.LibererResourcesAvantFermeture.
    ''' </summary>
    Public Function VerificationSysteme() As Boolean

        Dim message As String
        Dim messageboot As String
        message = Space(32000)
        Dim Cfg1 As Teleservices.Structures_publiques_services.SSVBloc
        Dim Cfg2 As Teleservices.Structures_publiques_services.SSVBloc
        Dim interruptSSV As Short
        interruptSSV = 0

        Dim retcode As Integer
        Dim retcodeConfig As Integer
        Dim version As Integer
        Dim import As Integer
        Dim export As Integer
        Dim versionpss As Integer

        Dim l As Integer
        Dim l2 As Integer
        Dim message2 As String
        Dim sesaminiLu As String
        Dim sesamini2Lu As String
        message2 = Space(255)
        ' When sesamini is set but sesamini2 is not, the first value is copied into sesamini2.
        ' WritePrivateProfileString returns nonzero on success, so l2 becomes nonzero and the
        ' both-empty test below no longer holds.
        l = GetPrivateProfileString("options", "sesamini", "", message2, 255, fisisv32ini)
        sesaminiLu = Left(message2, l)
        message2 = Space(255)
        l2 = GetPrivateProfileString("options", "sesamini2", "", message2, 255, fisisv32ini)
        If l > 0 Then
            If l2 = 0 Then
                'On fait la copie
                l2 = WritePrivateProfileString("options", "sesamini2", sesaminiLu, fisisv32ini)
            End If
        End If

        ' The sesam ini keys are read again, now with a default path, only when pasmsgconv is 0
        ' and both conv1 and conv2 are 1 (the keys trtccammultiples writes). When neither key was
        ' present, only the cursor is reset.
        If GetPrivateProfileint("options", "pasmsgconv", 0, fisisv32ini) = 0 Then
            If GetPrivateProfileint("options", "conv1", 0, fisisv32ini) = 1 Then
                If GetPrivateProfileint("options", "conv2", 0, fisisv32ini) = 1 Then
                    If l = 0 And l2 = 0 Then
                        Cursor.Current = Cursors.Default
                    Else
                        message2 = Space(255)
                        l = GetPrivateProfileString("options", "sesamini", "c:\windows\sesam.ini", message2, 255, fisisv32ini)
                        sesaminiLu = Left(message2, l)
                        message2 = Space(255)
                        l2 = GetPrivateProfileString("options", "sesamini2", "c:\windows\sesam.ini", message2, 255, fisisv32ini)
                        sesamini2Lu = Left(message2, l2)
                    End If

                End If
            End If
        End If

        ' A nonzero desactiververifsysteme in the tcsoin ini returns True at once. This skips the
        ' version checks, SRT/STS initialisation, the configuration read and the display-key
        ' seeding, so Configuration1 and Configuration2 stay unset.
        Dim desactiververifsysteme As Integer = GetPrivateProfileint("general", "desactiververifsysteme", 0, tcecini)

        If desactiververifsysteme <> 0 Then
            Return True
        End If

        ' From here to On Error GoTo 0, any runtime error jumps to risque, where error 53 (file
        ' not found) is reported as the DLL failing to load. Errors after that span propagate to
        ' the Try in initialiser_librairie.
        On Error GoTo risque

        Cursor.Current = Cursors.WaitCursor
        Dim versionfisisv32 As Integer
        ' The three thresholds are tested in rising order and each failure stops startup, so any
        ' value below 40000 is refused. The first two tests only choose the message; for example,
        ' 33365 passes the first test and gets the second message with the number shown.
        versionfisisv32 = Fisisv32.FISISV_VersionNumber()
        If versionfisisv32 < 33360 Then
            Cursor.Current = Cursors.Default
            teleservices_librairie.afficherPopUp("DEMARRAGE IMPOSSIBLE :  " + vbCrLf & vbCrLf &
            "Le fichier FISISV32.DLL installé sur votre système n'est pas de la bonne version." & vbCrLf &
            "Une version 3.70/32 bits (ou supérieure) est nécessaire au bon fonctionnement" + vbCrLf +
            "de votre version de TransCAM.", popupErreurType.attention)
            Call Fisisv32.LibererResourcesAvantFermeture()
            Return False
        End If
        Cursor.Current = Cursors.WaitCursor
        If versionfisisv32 < 33370 Then
            Cursor.Current = Cursors.Default
            teleservices_librairie.afficherPopUp("DEMARRAGE IMPOSSIBLE : " & vbCrLf & vbCrLf &
            "Le fichier FISISV32.DLL installé sur votre système n'est pas de la bonne version. (" & versionfisisv32 & ")" & vbCrLf &
            "Une version 3.70/32 bits (ou supérieure) est nécessaire au bon fonctionnement" & vbCrLf &
            "de votre version de TransCAM.", popupErreurType.attention)
            Call Fisisv32.LibererResourcesAvantFermeture()
            Return False
        End If
        If versionfisisv32 < 40000 Then
            Cursor.Current = Cursors.Default
            teleservices_librairie.afficherPopUp("DEMARRAGE IMPOSSIBLE : " & vbCrLf & vbCrLf &
            "Le fichier FISISV32.DLL installé sur votre système n'est pas de la bonne version. (" & versionfisisv32 & ")" & vbCrLf &
            "Une version 4.00/32 bits (ou supérieure) est nécessaire au bon fonctionnement" & vbCrLf &
            "de votre version de TransCAM.", popupErreurType.attention)
            Call Fisisv32.LibererResourcesAvantFermeture()
            Return False
        End If
        interface_librairie.afficherMessageAttente("Chargement des SRT")
        Application.DoEvents()
        ' interruptSSV stays 0 for both SRT initialisation calls in this function.
        retcode = Fisisv32.FISISV_SRT_InitLIB(interruptSSV)
        Cursor.Current = Cursors.WaitCursor

        ' Return code 54817 triggers a yes/no prompt. On yes, modrefv2.srt is deleted from the SRT
        ' table directory and initialisation is retried once. On no, retcode keeps 54817 and is
        ' reported by the check below.
        If retcode = 54817 Then
            message = ""
            message = message + "Les modifications que vous avez apportées manuellement" & vbCrLf
            message = message + "dans le référentiel CCAM ne sont plus compatibles avec" & vbCrLf
            message = message + "le nouveau référentiel installé." & vbCrLf & vbCrLf
            message = message + "Voulez-vous que TransCAM supprime ces modifications ?" & vbCrLf & vbCrLf
            message = message + "ATTENTION : si vous répondez non à cette question, le" & vbCrLf
            message = message + "nouveau référentiel ne pourra pas être utilisé..."
            Cursor.Current = Cursors.Default
            If MsgBox(message, vbCritical + vbQuestion + vbYesNo) = vbYes Then
                message = New String(" "c, 255)
                ' The directory comes from the [SRT] section of the sesamini file set by
                ' initialiserLecteur. A trailing backslash is added when missing so the file name
                ' can be appended directly.
                l2 = GetPrivateProfileString("SRT", "RepertoireTable", "C:\Program Files\sesam\srt", message, 255, sesamini)
                message = Left(message, l2)
                If Right(message, 1) <> "\" Then
                    message = message & "\"
                End If
                If Dir(message + "modrefv2.srt") <> "" Then
                    Kill(message + "modrefv2.srt")
                End If
                Cursor.Current = Cursors.WaitCursor
                retcode = Fisisv32.FISISV_SRT_InitLIB(interruptSSV)
            End If

        End If
        ' 54784 is the only SRT result accepted silently. Any other value is logged with the
        ' fisisv32 ini path and passed to TrapSSVError with its flag set to True.
        If retcode <> 54784 Then
            interface_entree_generale_librairie.Log("Erreur retournée par init lib SRT : " & Trim(Str(retcode)) & " fisisv32.ini : " & fisisv32ini)
            Fisisv32.TrapSSVError(retcode, True, "")
        End If
        Cursor.Current = Cursors.WaitCursor
        interface_librairie.afficherMessageAttente("Chargement des STS")
        retcode = Fisisv32.FISISV_STS_InitLIB()
        ' Same rule for the STS library, whose only silent result is 54896.
        If retcode <> 54896 Then
            interface_entree_generale_librairie.Log("Erreur retournée par init lib STS : " & Trim(Str(retcode)))
            Fisisv32.TrapSSVError(retcode, True, "")
        End If
        On Error GoTo 0

        ' paslect 0 presets lecteurunquarante to True; the reader software checks further down may
        ' overwrite it.
        If GetPrivateProfileint("general", "paslect", 0, tcecini) = 0 Then
            Vitale_declaration.lecteurunquarante = True
        End If
        interface_librairie.afficherMessageAttente("Lecture configuration du lecteur SV")
        Application.DoEvents()
        ' pasdelecteur is 0 when a reader is configured (initialiserLecteur sets -1 when paslect
        ' is 1). The matching Else at the end handles the no-reader case.
        If Vitale_declaration.pasdelecteur = 0 Then
            Cursor.Current = Cursors.WaitCursor

            retcodeConfig = Fisisv32.FISISV_LireConfiguration()
            ' On 62976 the library and the CPS state are reinitialised and the configuration is
            ' read once more. The InitLIB result goes through TrapSSVError.
            If retcodeConfig = 62976 Then
                retcode = Fisisv32.FISISV_InitLIB()
                Fisisv32.TrapSSVError(retcode, True, "")
                CpsUtil.reinitializeCPS()
                retcodeConfig = Fisisv32.FISISV_LireConfiguration()
            End If

            Dim autoriserErreurDoubleLecteur As Boolean = False
            Dim autoriserErreurGalss As Boolean = False

            ' Both tolerances default to on (key default 1) and turn off only when the key holds
            ' another number.
            If GetPrivateProfileint("general", "autoriserErreurDoubleLecteur", 1, tcecini) = 1 Then
                autoriserErreurDoubleLecteur = True
            End If

            If GetPrivateProfileint("general", "autoriserErreurGalss", 1, tcecini) = 1 Then
                autoriserErreurGalss = True
            End If

            ' retcode holds the InitLIB result when the reinitialisation ran, otherwise the STS
            ' result. With the double-reader tolerance on, 61444 is cleared to 0.
            If retcode = 61444 And autoriserErreurDoubleLecteur Then
                retcode = 0
            End If

            ' With the tolerance flag on, 512 from the configuration read counts as success.
            If retcodeConfig = 512 And autoriserErreurGalss Then
                retcodeConfig = 0
            End If

            ' Unless the read succeeded or returned the tolerated 32780, the code logs, pumps 1001
            ' message passes and reads the configuration once more. The retry's result alone
            ' decides the branch below, and a second failure is only logged.
            If retcodeConfig <> 0 And Not (retcodeConfig = 32780 And autoriserErreurDoubleLecteur) Then 'GetCPS ECHEC TLA 32780
                interface_entree_generale_librairie.Log("Erreur retournée par lire configuration : " & Trim(Str(retcodeConfig)))
                retcodeConfig = 0
                For indice1 As Integer = 0 To 1000
                    Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                Next indice1
                retcodeConfig = Fisisv32.FISISV_LireConfiguration()
                If retcodeConfig <> 0 Then
                    interface_entree_generale_librairie.Log("Erreur retournée par lire configuration 2eme essai : " & Trim(Str(retcodeConfig)))
                End If
            End If
            Cursor.Current = Cursors.WaitCursor


            ' This is the success branch; it also covers 32780 when autoriserErreurDoubleLecteur
            ' is on.
            If retcodeConfig = 0 Or (retcodeConfig = 32780 And autoriserErreurDoubleLecteur) Then
                message = New String(" "c, 32000)
                ' Block 0 must return 60 and block 1 must return 61. Each is read into a
                ' 32000-space buffer and decoded by InterfaceSSV.SSVBuffer2Bloc. Fields 0, 1 and 2
                ' of block 0 become version, import and export, which the messages label ssv,
                ' galss and pss.
                retcode = Fisisv32.FISISV_RecupStruct(0, message, 32000)
                If retcode = 60 Then
                    Cfg1 = InterfaceSSV.SSVBuffer2Bloc(message)
                    Configuration1 = InterfaceSSV.SSVBuffer2Bloc(message)
                    version = Val(Cfg1.Fields(0))
                    import = Val(Cfg1.Fields(1))
                    export = Val(Cfg1.Fields(2))
                    message = New String(" "c, 32000)
                    retcode = Fisisv32.FISISV_RecupStruct(1, message, 32000)
                    If retcode = 61 Then
                        Cfg2 = InterfaceSSV.SSVBuffer2Bloc(message)
                        Configuration2 = InterfaceSSV.SSVBuffer2Bloc(message)

                        versionpss = Val(Cfg2.Fields(6))

                    End If
                    ' The version minimums are skipped for one nomApplication value. Otherwise And
                    ' binds tighter than Or, so the test reads version < 711 Or (import < 343 And
                    ' import <> 0) Or (export < 325 And export <> 0). A zero import or export is
                    ' never rejected; for example, version 720, import 0, export 330 passes. Major
                    ' version 2 or above reports through MsgBox, lower versions through the popup.
                    If versionfisisv32 >= 33320 Then
                        If nomApplication = "FISIWEB" Then
                        Else
                            Dim versionminimumssv As Integer = 711
                            Dim versionminimumgalss As Integer = 343
                            If My.Application.Info.Version.Major >= 2 And My.Application.Info.Version.Minor >= 0 Then
                                If version < versionminimumssv Or import < versionminimumgalss And import <> 0 Or export < 325 And export <> 0 Then
                                    Cursor.Current = Cursors.Default
                                    MsgBox("Votre machine ne contient pas la bonne version du Socle Technique de Référence Sesam-Vitale. Vous devez réinstaller " & nomApplication & "." & vbCrLf & nomApplication & " V." & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (ssv version : " & Str(version) & " minimum : " & versionminimumssv & " / galss version : " & Str(import) & " minimum :" & versionminimumgalss & " / pss version : " & Str(export) & " minimum : 325)", vbCritical, "TransCAM")
                                    Call Fisisv32.LibererResourcesAvantFermeture()
                                    Return False
                                End If
                            Else
                                Cursor.Current = Cursors.Default
                                teleservices_librairie.afficherPopUp("Votre machine ne contient pas la bonne version du Socle Technique de Référence Sesam-Vitale. Vous devez réinstaller " & nomApplication & "." & vbCrLf & nomApplication & " V." & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (ssv version : " & Str(version) & " minimum : " & versionminimumssv & " / galss version : " & Str(import) & " minimum :" & versionminimumgalss & " / pss version : " & Str(export) & " minimum : 325)", popupErreurType.erreur)
                                Call Fisisv32.LibererResourcesAvantFermeture()
                                Return False
                            End If
                        End If
                    Else
                        If versionfisisv32 >= 32300 Then
                            If My.Application.Info.Version.Major = 1 And (My.Application.Info.Version.Minor = 9 Or My.Application.Info.Version.Minor = 10) Then
                                If version < 430 Or import < 320 Or export < 310 Then
                                    Cursor.Current = Cursors.Default
                                    teleservices_librairie.afficherPopUp("Votre machine ne contient pas la bonne version du Socle Technique de Référence Sesam-Vitale. Vous devez réinstaller TransCAM." & vbCrLf & "TransCAM V." & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (" & Str(version) & " / " & Str(import) & " / " & Str(export) & ")", popupErreurType.erreur)
                                    Call Fisisv32.LibererResourcesAvantFermeture()
                                    Return False
                                End If
                            ElseIf My.Application.Info.Version.Major = 1 And My.Application.Info.Version.Minor = 8 Then
                                If version < 407 Or import < 320 Or export < 310 Then
                                    teleservices_librairie.afficherPopUp("Votre machine ne contient pas la bonne version du Socle Technique de Référence Sesam-Vitale. Vous devez réinstaller TransCAM." & vbCrLf & "TransCAM V." & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (" & Str(version) & " / " & Str(import) & " / " & Str(export) & ")", popupErreurType.erreur)
                                    Call Fisisv32.LibererResourcesAvantFermeture()
                                    Return False
                                End If
                            Else
                                If version < 318 Or import < 310 Or export < 310 Then
                                    teleservices_librairie.afficherPopUp("Votre machine ne contient pas la bonne version du Socle Technique de Référence Sesam-Vitale. Vous devez réinstaller TransCAM." & vbCrLf & "TransCAM V." & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (" & Str(version) & " / " & Str(import) & " / " & Str(export) & ")", popupErreurType.erreur)
                                    Call Fisisv32.LibererResourcesAvantFermeture()
                                    Return False
                                End If
                            End If
                        Else
                            If versionfisisv32 >= 32270 Then
                                If version < 211 Or import < 204 Or export < 202 Then
                                    Cursor.Current = Cursors.Default
                                    teleservices_librairie.afficherPopUp("Votre machine ne contient pas la bonne version des API Sesam-Vitale. Vous devez réinstaller TransCAM." & vbCrLf & "TransCAM V." & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (" & Str(version) & " / " & Str(import) & " / " & Str(export) & ")", popupErreurType.erreur)
                                    Call Fisisv32.LibererResourcesAvantFermeture()
                                    Return False
                                End If
                                If Val(Cfg1.Fields(4)) = 1 Then
                                End If
                            Else
                                If version < 120 Or import < 145 Or export < 144 Then
                                    Cursor.Current = Cursors.Default
                                    teleservices_librairie.afficherPopUp("Votre machine ne contient pas la bonne version des API Sesam-Vitale. Vous devez réinstaller TransCAM." & vbCrLf & "TransCAM V." & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (" & Str(version) & " / " & Str(import) & " / " & Str(export) & ")", popupErreurType.erreur)
                                    Call Fisisv32.LibererResourcesAvantFermeture()
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End If
                ' Block 1 is read again whatever happened above, and its field 5 prefix picks the
                ' rule for the reader software version. TELEMISE takes field 10 and only sets
                ' lecteurunquarante (True above 299). Other non-TLA readers need field 6 above
                ' 299, and TLA readers need 200 or more. For example, a TLA reader at 250 passes,
                ' while a non-TLA reader at 250 stops startup.
                message = New String(" "c, 32000)
                retcode = Fisisv32.FISISV_RecupStruct(1, message, 32000)
                If retcode = 61 Then

                    Cfg2 = InterfaceSSV.SSVBuffer2Bloc(message)
                    versionpss = Val(Cfg2.Fields(6))
                    If versionfisisv32 >= 33300 Then
                        If UCase(Left(Cfg2.Fields(5), 8)) = "TELEMISE" Then
                            versionpss = Val(Cfg2.Fields(10))
                            If versionpss > 299 Then
                                Vitale_declaration.lecteurunquarante = True
                            Else
                                Vitale_declaration.lecteurunquarante = False
                            End If
                        Else
                            If UCase(Left(Cfg2.Fields(5), 3)) <> "TLA" Then
                                If versionpss > 299 Then
                                    Vitale_declaration.lecteurunquarante = True
                                Else
                                    Vitale_declaration.lecteurunquarante = False
                                    teleservices_librairie.afficherPopUp("Votre lecteur ne contient pas la bonne version du logiciel lecteur. Vous devez exécuter l'assistant d'installation TransCAM ou mettre à jour manuellement votre lecteur.", popupErreurType.erreur)
                                    Call Fisisv32.LibererResourcesAvantFermeture()
                                    Return False
                                End If
                            Else
                                If versionpss >= 200 Then
                                    Vitale_declaration.lecteurunquarante = True
                                Else
                                    Vitale_declaration.lecteurunquarante = False
                                    teleservices_librairie.afficherPopUp("Votre lecteur ne contient pas la bonne version du logiciel lecteur. Vous devez exécuter l'assistant d'installation TransCAM ou mettre à jour manuellement votre lecteur.", popupErreurType.erreur)
                                    Call Fisisv32.LibererResourcesAvantFermeture()
                                    Return False
                                End If
                            End If
                        End If
                    Else
                        If versionfisisv32 >= 32300 Then
                            If UCase(Left(Cfg2.Fields(5), 3)) <> "TLA" Then
                                If versionpss > 299 Then
                                    Vitale_declaration.lecteurunquarante = True
                                Else
                                    Vitale_declaration.lecteurunquarante = False
                                    If versionpss < 200 Then
                                        teleservices_librairie.afficherPopUp("Votre lecteur ne contient pas la bonne version du logiciel lecteur. Vous devez exécuter l'assistant d'installation TransCAM ou mettre à jour manuellement votre lecteur.", popupErreurType.erreur)
                                        Call Fisisv32.LibererResourcesAvantFermeture()
                                        Return False
                                    End If
                                End If
                            Else
                                If versionpss >= 200 Then
                                    Vitale_declaration.lecteurunquarante = True
                                Else
                                    Vitale_declaration.lecteurunquarante = False
                                    If versionpss < 111 Then
                                        teleservices_librairie.afficherPopUp("Votre lecteur ne contient pas la bonne version du logiciel lecteur. Vous devez exécuter l'assistant d'installation TransCAM ou mettre à jour manuellement votre lecteur.", popupErreurType.erreur)
                                        Call Fisisv32.LibererResourcesAvantFermeture()
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            Else
                ' Failure branch. version, import and export are only assigned in the success
                ' branch, so here they are 0 and the zero tests depend on the return code alone.
                ' 36863 and unlisted codes only warn, and 32780 warns and kills the Galsvw
                ' processes; all of these fall through to the final True. Only 512 returns False.
                If retcodeConfig = 36863 Then
                    Cursor.Current = Cursors.Default
                    teleservices_librairie.afficherPopUp("Fonctionnalites du galss inaccessibles" & vbCrLf & "TransCAM V." & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor, popupErreurType.erreur)
                Else
                    If retcodeConfig = 32780 And Trim(Str(version)) = "0" And Trim(Str(import)) = "0" And Trim(Str(export)) = "0" Then
                        Cursor.Current = Cursors.Default

                        teleservices_librairie.afficherPopUp("Pas de réponse du lecteur : " & Str(retcodeConfig) & vbCrLf & "Vous devez vérifier le lecteur de carte et son branchement" & vbCrLf & "TransCAM V." & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (" & Str(version) & " / " & Str(import) & " / " & Str(export) & ")", popupErreurType.erreur)

                        KillProcess("Galsvw32", "", "")
                        KillProcess("Galsvw64", "", "")
                        For indice1 As Integer = 0 To 1000
                            Application.DoEvents()
                            Cursor.Current = Cursors.WaitCursor
                        Next indice1

                    Else
                        If retcodeConfig = 512 And Trim(Str(version)) = "0" And Trim(Str(import)) = "0" And Trim(Str(export)) = "0" Then
                            teleservices_librairie.afficherPopUp("Erreur de protocole pendant un échange avec le lecteur : " & Str(retcodeConfig) & vbCrLf & "Vous devez relancer TransCAM" & vbCrLf & "TransCAM V." & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (" & Str(version) & " / " & Str(import) & " / " & Str(export) & ")", popupErreurType.erreur)


                            ' For 512 the processes are killed before and after the message pump,
                            ' then reader resources are released and startup stops.
                            KillProcess("Galsvw32", "", "")
                            KillProcess("Galsvw64", "", "")
                            For indice1 As Integer = 0 To 1000
                                Application.DoEvents()
                                Cursor.Current = Cursors.WaitCursor
                            Next indice1
                            KillProcess("Galsvw32", "", "")
                            KillProcess("Galsvw64", "", "")
                            Call Fisisv32.LibererResourcesAvantFermeture()
                            Return False
                        Else
                            teleservices_librairie.afficherPopUp("Erreur acces galss : " & Str(retcodeConfig), popupErreurType.attention)
                            teleservices_librairie.afficherPopUp("Votre machine ne contient pas la bonne version des API Sesam-Vitale ou votre lecteur n'est pas installé." & vbCrLf & "Vous devez vérifier le lecteur ou réinstaller TransCAM." & vbCrLf & "TransCAM V." & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (" & Str(version) & " / " & Str(import) & " / " & Str(export) & ")", popupErreurType.erreur)
                        End If
                    End If

                End If

            End If
        Else
            ' With no reader, the configuration is still read when possible so Configuration1 and
            ' Configuration2 get filled. No version is checked, and a failed read does not stop
            ' startup.
            Cursor.Current = Cursors.WaitCursor
            retcodeConfig = Fisisv32.FISISV_LireConfiguration()
            If retcodeConfig = 0 Then
                message = New String(" "c, 32000)
                retcode = Fisisv32.FISISV_RecupStruct(0, message, 32000)
                If retcode = 60 Then
                    Configuration1 = InterfaceSSV.SSVBuffer2Bloc(message)
                    message = New String(" "c, 32000)
                    retcode = Fisisv32.FISISV_RecupStruct(1, message, 32000)
                    If retcode = 61 Then
                        Configuration2 = InterfaceSSV.SSVBuffer2Bloc(message)
                    End If
                End If
            End If
        End If
        ' Reached only on the successful path; missing display keys are written with 0.
        CreationLignesAffichageFISISV32INI()
        Return True
' Error handler for the guarded span. Error 53 gets the detailed DLL load message and anything
' else a generic error; both release resources and return False.
risque:
        If Err.Number = 53 Then
            messageboot = "Le fichier FISISV32.DLL nécessaire au fonctionnement de TransCAM n'a pas pu être chargé."
            messageboot = messageboot + vbCrLf
            messageboot = messageboot + "Les causes possibles sont les suivantes :"
            messageboot = messageboot + vbCrLf
            messageboot = messageboot + vbCrLf
            messageboot = messageboot + "1) Le fichier FISISV32.DLL n'existe sur votre système : réinstallez TransCAM en mise à jour pour corriger le problème."
            messageboot = messageboot + vbCrLf
            messageboot = messageboot + vbCrLf
            messageboot = messageboot + "2) Une bibliothèque nécessaire au fonctionnement de FISISV32.DLL n'existe pas sur votre système ou n'est pas de la bonne version : "
            messageboot = messageboot + "exécutez le programme FISISV32.exe par la commande Démarrer/Exécuter/FISISV32.EXE pour obtenir plus d'informations sur le problème rencontré."
            messageboot = messageboot + vbCrLf
            messageboot = messageboot + vbCrLf
            messageboot = messageboot + "Fin de l'exécution de TransCAM"
            teleservices_librairie.afficherPopUp(messageboot, popupErreurType.erreur)
        Else
            interface_entree_generale_librairie.erreur("Erreur dans la fonction VerificationSysteme")
        End If
        Call Fisisv32.LibererResourcesAvantFermeture()
        Return False
    End Function


    ''' <summary>
    ''' Prefers fisisv32.ini next to the executable and, when it is absent, copies it there from the
    ''' Windows directory. If the copy fails, fisisv32ini stays the bare file name, which the
    ''' profile API then looks up in the Windows directory.
    ''' </summary>
    Public Sub recupererCheminFisisv32Ini()
        Dim systeme As String
        Dim message As String

        message = Space(255)

        fisisv32ini = "fisisv32.ini"


        If Not System.IO.File.Exists(Application.StartupPath & "\" & fisisv32ini) Then

            Try
                ' The returned count trims the padded buffer to the directory path.
                Dim c As Integer = GetWindowsDirectory(message, 255)

                systeme = Left(message, c)
                System.IO.File.Copy(systeme + "\" + fisisv32ini, Application.StartupPath + "\" + fisisv32ini)
                fisisv32ini = Application.StartupPath + "\" + fisisv32ini

            Catch ex As Exception

            End Try

        Else
            fisisv32ini = Application.StartupPath & "\" & fisisv32ini
        End If


    End Sub

    ''' <summary>
    ''' Resolves tcecini for tcsoin.ini the same way, unless the command-line case applies. In that
    ''' case the argument is used verbatim, with no existence check.
    ''' </summary>
    Public Sub recupererCheminTcSoinIni()
        Dim systeme As String
        Dim message As String

        message = Space(255)

        ' A non-empty command line is taken whole as the tcsoin ini path, except under FISIWEB and
        ' when it is a number (Teltarex's doctor to start on, frmInfofond).
        If Command() = "" Or nomApplication = "FISIWEB" Or IsNumeric(Command()) Then

            tcecini = "tcsoin.ini"


            If Not System.IO.File.Exists(Application.StartupPath & "\" & tcecini) Then

                Try
                    Dim c As Integer = GetWindowsDirectory(message, 255)

                    systeme = Left(message, c)
                    System.IO.File.Copy(systeme + "\" + tcecini, Application.StartupPath + "\" + tcecini)
                    tcecini = Application.StartupPath + "\" + tcecini

                Catch ex As Exception

                End Try

            Else
                tcecini = Application.StartupPath & "\" & tcecini
            End If


        Else
            tcecini = Command()

        End If

    End Sub

    ''' <summary>
    ''' Reads reader-related options, loads constants and CPS parameters, and fixes the timers and
    ''' the tariff suffix. It then reads whether a reader is configured and returns
    ''' VerificationSysteme's result. A missing repdll only warns.
    ''' </summary>
    Public Function initialiserLecteur() As Boolean
        Dim message As String

        message = Space(255)

        ' CShort raises an overflow when the ini holds a value outside the Short range;
        ' initialiser_librairie catches it and startup fails.
        tempsattentelongapreslecteur = CShort(GetPrivateProfileint("Options", "tempsattentelongapreslecteur", 0, tcecini))

        interface_entree_generale_librairie.Log("tempsattentelongapreslecteur=" & tempsattentelongapreslecteur)

        Dim l As Integer
        message = Space(255)

        ' When the key is absent the API copies the default, so l is nonzero and sesamini becomes
        ' the bare name. sesamini changes only when something was read.
        l = GetPrivateProfileString("Options", "sesamini", "sesam.ini", message, 255, fisisv32ini)
        If l <> 0 Then sesamini = Left(message, l)


        message = Space(255)

        l = GetPrivateProfileString("Options", "sesamini2", "sesam.ini", message, 255, fisisv32ini)
        If l <> 0 Then sesamini2 = Left(message, l)

        interface_entree_generale_librairie.Log("sesamini=" + sesamini)

        message = Space(255)

        l = GetPrivateProfileString("Options", "repdll", "", message, 255, fisisv32ini)
        interface_entree_generale_librairie.Log("repdll=" + Left(message, l))
        If l = 0 Then
            Cursor.Current = Cursors.Default
            teleservices_librairie.afficherPopUp("Le repdll manque dans fisisv32.ini (vérifier dans Windows et Virtualstore)", popupErreurType.attention)


        End If

        Call chargerconstcommelirevitale()


        Call LireParametresCPS(tcecini)
        Call fonctionsCommunes.chgconvc()
        ' devisetarif is set to 1 just before the test, so posteuro is always e and the tariff
        ' queries read the table prixpreste.
        devisetarif = 1
        If devisetarif = 1 Then
            posteuro = "e"
        Else
            posteuro = ""
        End If
        ractable = "brouillon"

        ' Fixed timer values, not read from any ini.
        timercourtcps = 3000
        timerlongcps = 50000
        timercourtvit = 5000
        timerlongvit = 50000
        message = Space(255)
        ' Only the text 1 (case-insensitive here) marks a missing reader. pasdelecteur then holds
        ' -1, VB's True, which demanderCodePinLecteur tests with Not. Any other text, such as 0 or
        ' yes, leaves 0.
        l = GetPrivateProfileString("general", "paslect", "0", message, 250, tcecini)
        If UCase(Left(message, l)) = "1" Then
            Vitale_declaration.pasdelecteur = -1
        Else
            Vitale_declaration.pasdelecteur = CShort(0)
        End If
        ' Any nonzero TLA value turns modeTLA on.
        modeTLA = (GetPrivateProfileint("general", "TLA", 0, tcecini) <> 0)
        Cursor.Current = Cursors.WaitCursor

        interface_librairie.afficherMessageAttente("Vérifications système")
        Application.DoEvents()
        If Not VerificationSysteme() Then
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' Reads management flags and database paths, opens the billing, draft and sending bases, then
    ''' reads transmission options. It returns False, after releasing reader resources, only when a
    ''' base cannot be opened. bdd is reused when already open.
    ''' </summary>
    Public Function initialiserBases() As Boolean
        Dim l As Integer
        Dim message As String
        message = Space(255)
        gestionbrouillon = GetPrivateProfileint("general", "gestionbrouillon", 0, tcecini)
        gestionCMU = GetPrivateProfileint("general", "gestionCMU", 1, tcecini)


        gestiontopm = True
        If GetPrivateProfileint("general", "TestCNDA", 0, tcecini) = 1 Then
            testCNDA = True
        Else
            testCNDA = False
        End If
        ' For keys with a non-empty default, the API copies that default when the key is missing,
        ' so the Else branch runs only when the key exists with an empty value. For keys with an
        ' empty default, a missing key and an empty key both take the hard-coded path.
        l = GetPrivateProfileString("general", "transcamini", "transcam.ini", message, 250, tcecini)
        If l > 0 Then
            fisisoinini = Left(message, l)
        Else
            fisisoinini = "transcam.ini"
        End If
        message = Space(255)
        l = GetPrivateProfileString("general", "basebrouillon", "", message, 250, tcecini)
        If l > 0 Then
            accesbd32.basebrouillon = Left(message, l)
        Else
            ' The draft, billing and sending defaults point to the same file. Unless g_SQL holds,
            ' each one is still opened by its own ouvrirBase call below.
            accesbd32.basebrouillon = "c:\Transcam\bd\sesam32.mdb"
        End If
        message = Space(255)
        l = GetPrivateProfileString("general", "basemedic", "", message, 250, tcecini)
        If l > 0 Then
            accesbd32.basemedic = Left(message, l)
        Else
            accesbd32.basemedic = "c:\transcam\bd\medic.mdb"
        End If
        message = Space(255)
        l = GetPrivateProfileString("general", "basedetail", "", message, 250, tcecini)
        If l > 0 Then
            accesbd32.basetnb = Left(message, l)
        Else
            accesbd32.basetnb = "c:\transcam\bd\detail.mdb"
        End If

        message = Space(255)
        l = GetPrivateProfileString("general", "basefactu", "", message, 250, tcecini)
        If l > 0 Then
            accesbd32.basefactu = Left(message, l)
        Else
            accesbd32.basefactu = "c:\transcam\bd\sesam32.mdb"
        End If
        message = Space(255)
        l = GetPrivateProfileString("general", "baseenvoi", "", message, 250, tcecini)
        If l > 0 Then
            accesbd32.baseenvoi = Left(message, l)
        Else
            accesbd32.baseenvoi = "c:\transcam\bd\sesam32.mdb"
        End If
        message = Space(255)
        l = GetPrivateProfileString("general", "contratcmu", "99999997", message, 250, tcecini)
        If l > 0 Then
            NO_CONTRAT_CMU = Left(message, l)
        Else
            NO_CONTRAT_CMU = "99999997"
        End If
        message = Space(255)
        l = GetPrivateProfileString("general", "contratcmubis", "88888888", message, 250, tcecini)
        If l > 0 Then
            NO_CONTRAT_CMU_BIS = Left(message, l)
        Else
            NO_CONTRAT_CMU_BIS = "88888888"
        End If
        message = Space(255)
        l = GetPrivateProfileString("general", "contratcmuter", "55555551", message, 250, tcecini)
        If l > 0 Then
            NO_CONTRAT_CMU_TER = Left(message, l)
        Else
            NO_CONTRAT_CMU_TER = "55555551"
        End If
        message = Space(255)
        l = GetPrivateProfileString("general", "contratAME", "75500017", message, 250, tcecini)
        If l > 0 Then
            NO_CONTRAT_AME = Left(message, l)
        Else
            NO_CONTRAT_AME = "75500017"
        End If
        ' getjcprivateprofilestring returns the default for a missing key, and an empty string
        ' only when the key is present but empty.
        NO_CONTRAT_ACS_A = getjcprivateprofilestring("general", "contratacsa", "11111119", 250, tcecini)
        NO_CONTRAT_ACS_B = getjcprivateprofilestring("general", "contratacsb", "22222228", 250, tcecini)
        NO_CONTRAT_ACS_C = getjcprivateprofilestring("general", "contratacsc", "33333337", 250, tcecini)


        ' InStr is already case-insensitive under Option Compare Text. A match on either path only
        ' shows a warning.
        If InStr(UCase$(accesbd32.baseenvoi), "SESAM32RF.MDB") <> 0 Or InStr(UCase$(accesbd32.basefactu), "SESAM32RF.MDB") <> 0 Then
            teleservices_librairie.afficherPopUp("ATTENTION : vous utilisez une base de référence !! Soyez prudent !!", popupErreurType.informationnelle)
        End If

        Dim i As Integer
        i = DAODBEngine_definst.Properties.Count

        Cursor.Current = Cursors.WaitCursor
        If bdd Is Nothing Then
            bdd = accesbd32.ouvrirBase(accesbd32.basefactu)
        End If

        ' The draft base reuses the bdd object only when g_SQL holds and its path equals the
        ' billing path; for example, g_SQL False with equal paths still opens a second connection.
        ' The sending base follows the same rule.
        If (g_SQL And accesbd32.basefactu = accesbd32.basebrouillon) Then
            accesbd32.base_brouillon = bdd
        Else
            accesbd32.base_brouillon = accesbd32.ouvrirBase(accesbd32.basebrouillon)
        End If
        If g_SQL And accesbd32.basefactu = accesbd32.baseenvoi Then
            accesbd32.base_envoi = bdd
        Else
            accesbd32.base_envoi = accesbd32.ouvrirBase(accesbd32.baseenvoi)
        End If
        ' Or evaluates all three tests. Any base left as Nothing stops startup after reader
        ' resources are released.
        If bdd Is Nothing Or accesbd32.base_brouillon Is Nothing Or accesbd32.base_envoi Is Nothing Then
            teleservices_librairie.afficherPopUp("Lancement de TransCAM impossible", popupErreurType.attention)
            Call Fisisv32.LibererResourcesAvantFermeture()
            Return False
        End If

        Cursor.Current = Cursors.WaitCursor

        ' The stored PIN is reset to a single NUL character before any PIN entry.
        codepin = Chr(0)
        encoursagrement = GetPrivateProfileint("general", "encoursagrement", 0, tcecini)
        If encoursagrement Then
        End If


        ' iprotocole (default 2) is read before majParamsEnvoi is called.
        iprotocole = CShort(GetPrivateProfileint("ParamEnv", "protocole", 2, tcecini))
        Call interface_entree_Transmission.majParamsEnvoi()

        suffixe_compression = ""
        ' Any nonzero compression value sets the /Z suffix; otherwise the suffix stays empty.
        icompression = CShort(GetPrivateProfileint("ParamEnv", "compression", 0, tcecini))

        If icompression Then
            suffixe_compression = "/Z"
        End If

        message = Space(255)
        l = GetPrivateProfileString("general", "normeretour", "580", message, 250, tcecini)
        If l > 0 Then
            psnormeretour = Left(message, l)
        Else
            psnormeretour = ""
        End If

        ' Hides the wait message; initialiserLibrairie_ApresBase later writes new text through
        ' afficherMessageAttente.
        interface_librairie.montrerMessageAttente(False)

        Return True
    End Function

    ''' <summary>
    ''' Reads the remaining display and transmission options. It returns False only when formatting
    ''' today's date raises, which initialiser_librairie treats as a startup failure.
    ''' </summary>
    Public Function initialiserAutresParametres() As Boolean

        Dim l As Integer
        Dim message As String
        message = Space(255)

        l = GetPrivateProfileString("general", "sigleeuro", "", message, 250, tcecini)
        If l > 0 Then
            sigleeuro = Left(message, l)
        Else
            sigleeuro = "E"
        End If

        iNbMaxTransLot = CShort(GetPrivateProfileint("ParamEnv", "nbmaxtranslot", 2, tcecini))
        ' Values below 2 are raised to 2, so 0 or 1 from the ini becomes 2.
        If iNbMaxTransLot < 2 Then iNbMaxTransLot = CShort(2)

        If GetPrivateProfileint("general", "lienascomcb", 0, tcecini) = 1 Then
            iModeCB = CShort(1)
        Else
            iModeCB = CShort(0)
        End If

        'Forçage CS
        If (GetPrivateProfileint("FORCAGE_DEBUG", "forcage_cs", 0, tcecini) <> 0) Then
            ' Reached when the debug key is nonzero, in which case the user types the
            ' health-centre mode. Otherwise only the database parameter CENTREDESANTE equal to 1
            ' sets it, and any other value leaves modecentredesante unchanged.
            modecentredesante = InputBox("Mode centre de santé (0/1) [0] :", , "0")
        Else
            If interface_entree_generale_librairie.LireParametre(bdd, "CENTREDESANTE", "") = "1" Then
                modecentredesante = True
            End If
        End If

        message = Space(255)
        l = GetPrivateProfileString("general", "domainedefaut", "rss.fr", message, 250, tcecini)
        domainedefaut = Left(message, l)

        message = Space(255)

        ' With forcefisiccam on, baseccam from the tcsoin ini is copied into fisiccam.ini, but
        ' only when fisiccam.ini already has a non-empty baseccam. That bare file name is resolved
        ' by the profile API in the Windows directory.
        If GetPrivateProfileint("general", "forcefisiccam", 0, tcecini) <> 0 Then
            message = Space(255)
            l = GetPrivateProfileString("general", "baseccam", "", message, 250, "fisiccam.ini")
            If l > 0 Then
                message = Space(255)
                l = GetPrivateProfileString("general", "baseccam", "", message, 250, tcecini)
                If l > 0 Then
                    l = WritePrivateProfileString("general", "baseccam", Left(message, l), "fisiccam.ini")
                End If
            End If
        End If

        Dim modifmsgconv As Boolean
        Try
            ' Today's date is formatted with a fixed dd/MM/yyyy pattern. An exception counts as an
            ' incompatible date setting and makes the function return False.
            Dim smessage As String = DateValue(Now).ToString("dd/MM/yyyy")
            modifmsgconv = True
        Catch erreurdate As Exception
            Cursor.Current = Cursors.Default
            teleservices_librairie.afficherPopUp("Attention le format de date/heure est incompatible avec TransCAM." & vbCrLf & "Corrigez votre systeme", popupErreurType.attention)

            modifmsgconv = False
        End Try


        Return modifmsgconv

    End Function

    ''' <summary>
    ''' pasdelecteur holds 0 or -1, so Not pasdelecteur is True only when a reader is configured.
    ''' With a reader and codepinlecteur other than 1, the CPS layer is initialised and the PIN
    ''' dialog shown. With a reader and codepinlecteur 1, cpspresente is set without a prompt.
    ''' Without a reader nothing changes.
    ''' </summary>
    Public Sub demanderCodePinLecteur()

        codepinlecteur = GetPrivateProfileint("general", "codepinlecteur", 0, tcecini)

        If codepinlecteur <> 1 And Not Vitale_declaration.pasdelecteur Then
            CpsUtil.initializeCPS()
            interface_librairie.demanderCodePinDemarrage()
        Else
            If Vitale_declaration.pasdelecteur <> 0 Then
            Else
                cpspresente = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sets G_resCPS, G_resCPSGalss, G_resVitale and G_resCPS2 from the given ini file. A general
    ''' serial seeds both strings, and serialCPS and serialVitale override them.
    ''' ServiceCommon.getDefaultCards then derives SerialCPS and SerialVitale, and each later key
    ''' defaults to an earlier result, so the order of the reads matters. The buffer is not reset
    ''' between reads, but Left(message, l) keeps only the characters just written.
    ''' </summary>
    Public Sub LireParametresCPS(ByVal filenameIni As String)
        Dim l As Integer
        Dim message As String
        Dim CPSStr As String
        Dim VitaleStr As String
        Dim SerialCPS As String
        Dim SerialVitale As String

        message = Space(255)

        CPSStr = ""
        VitaleStr = ""

        l = GetPrivateProfileString("general", "serial", "", message, 255, filenameIni)
        If l > 0 Then
            CPSStr = Left(message, l)
            VitaleStr = CPSStr
        End If

        l = GetPrivateProfileString("general", "serialCPS", "", message, 255, filenameIni)
        If l > 0 Then CPSStr = Left(message, l)


        l = GetPrivateProfileString("general", "serialVitale", "", message, 255, filenameIni)
        If l > 0 Then VitaleStr = Left(message, l)
        SerialCPS = ""
        SerialVitale = ""
        Call ServiceCommon.getDefaultCards(SerialCPS, SerialVitale, CPSStr, VitaleStr)

        message = Space(255)
        l = GetPrivateProfileString("general", "rescps", SerialCPS, message, 250, filenameIni)
        ' l is 0 only when the key is present but empty, or when the default itself is empty. The
        ' explicit fallback then uses that same default value.
        If l = 0 Then
            G_resCPS = SerialCPS
        Else
            G_resCPS = Left(message, l)
        End If
        l = GetPrivateProfileString("general", "rescpsGalss", G_resCPS, message, 250, filenameIni)
        If l = 0 Then
            G_resCPSGalss = G_resCPS
        Else
            G_resCPSGalss = Left(message, l)
        End If

        l = GetPrivateProfileString("general", "resvitale", SerialVitale, message, 250, filenameIni)
        If l = 0 Then
            G_resVitale = SerialVitale
        Else
            G_resVitale = Left(message, l)
        End If
        ' rescps2 defaults to G_resCPS, which is why it is read after rescps.
        l = GetPrivateProfileString("general", "rescps2", G_resCPS, message, 250, filenameIni)
        If l = 0 Then
            G_resCPS2 = G_resCPS
        Else
            G_resCPS2 = Left(message, l)
        End If
        ' With teleservices set to 1, LireCompteurCarte is called for G_resVitale with 2 and fills
        ' CVcompteur, CVetatpresence and CVetattension.
        If GetPrivateProfileint("general", "teleservices", 0, filenameIni) = 1 Then
            l = LireCompteurCarte(G_resVitale, CShort(2), CVcompteur, CVetatpresence, CVetattension)
        End If

    End Sub

    ''' <summary>
    ''' Parses an amount that may end in one non-digit suffix. p is trimmed in place (ByRef) and
    ''' empty text gives 0. A trailing non-digit is dropped before CDec, which follows the current
    ''' culture; for example, 15E gives 15. Only one character is removed, so a two-letter suffix
    ''' makes CDec raise.
    ''' </summary>
    Public Function Text2Currency(ByRef p As String) As Decimal
        p = Trim(p)
        If Len(p) = 0 Then
            Text2Currency = 0
        Else
            If Not IsNumeric(Right(p, 1)) Then
                Text2Currency = CDec(Left(p, Len(p) - 1))
            Else
                Text2Currency = CDec(p)
            End If
        End If
    End Function


    ''' <summary>
    ''' Brings an already running window forward instead of starting a second copy. The task list is
    ''' scanned for a caption containing vnameapp whose class is not a tooltip. When one is found,
    ''' the window is hidden, shown (ShowWindow 0 then 5) and set to vstate. Otherwise the program
    ''' starts through Shell; for exetype 1 the current directory moves to the document's folder for
    ''' the launch and is reset to the root afterwards.
    ''' </summary>
    Public Sub shellactivate(ByRef vpathexe As String, ByRef vnameapp As String, ByRef exetype As Short, ByRef vstate As Short)

        On Error GoTo shellerror

        Dim classeApp, hwndApp As Object
        Dim nomClasse As String
        Dim nomCaption As String
        Dim k As Object
        Dim i As Object


        nomClasse = ""
        nomCaption = ""
        ' An empty path returns before anything is searched or started.
        If vpathexe = "" Then
            Exit Sub
        End If

        nomClasse = ""
        k = fu32_TaskList()
        ' fu32_TaskList returns the entry count and fills fu32_TabTaskList from index 1; the first
        ' match wins.
        For i = 1 To k
            If InStr(fu32_TabTaskList(i).pAppCaption, vnameapp, CompareMethod.Text) <> 0 And InStr(fu32_TabTaskList(i).pAppClass, "tooltips", CompareMethod.Text) = 0 Then
                nomClasse = Trim(fu32_TabTaskList(i).pAppClass)
                nomCaption = Trim(fu32_TabTaskList(i).pAppCaption)
                Exit For
            End If
        Next i

        If nomClasse <> "" Then
            hwndApp = FindWindow(nomClasse, nomCaption)
            Dim resultat As Integer
            resultat = ShowWindow(hwndApp, 0)
            resultat = ShowWindow(hwndApp, 5)
            resultat = ShowWindow(hwndApp, vstate)
        Else
            If exetype = 1 Then 'Fichier document
                ' The parentheses around vpathexe pass a copy, so ChDrivechrdir's ByRef rewrite
                ' does not alter the path given to Shell.
                Call ChDrivechrdir((vpathexe))
            End If
            k = Shell(vpathexe, vstate)
            If exetype = 1 Then
                Call ChDir("\")
            End If
        End If

        Exit Sub


' Any runtime error shows a message, and Resume Next continues with the statement after the
' failing one.
shellerror:
        MsgBox("Une erreur s'est produite." + Chr(10) + Chr(13) + "Chargement de" & classeApp & " annulée.", MsgBoxStyle.Exclamation, "Attention")

        Resume Next
        Cursor.Current = Cursors.WaitCursor
        On Error GoTo shellerror

        AppActivate(((vnameapp)))
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sets the current drive and directory to the folder of the first word of pathexe. Text after
    ''' the first space is dropped, and pathexe itself is rewritten because it is ByRef. The drive
    ''' changes unless the path is UNC, and the folder is everything before the last backslash. For
    ''' example, C:\Docs\note.doc /p becomes C:\Docs\note.doc, drive C: and folder C:\Docs.
    ''' </summary>
    Public Sub ChDrivechrdir(ByRef pathexe As String)
        Dim frep As String = ""
        Dim i As Object
        pathexe = Trim(pathexe)
        For i = 1 To Len(pathexe)
            If Mid(pathexe, i, 1) <> " " Then
                frep = frep + Mid(pathexe, i, 1)
            Else
                Exit For
            End If
        Next i
        pathexe = frep

        If Left(pathexe, 2) = "\\" Then
        Else
            ChDrive((Left(pathexe, 2)))
        End If
        frep = pathexe
        ' The scan walks back from the last character, with i counting positions from the end, so
        ' Left(pathexe, Len - 1 - i) stops just before the backslash. In the example, the
        ' backslash sits 8 places from the end of a 16-character path, giving Left(path, 7).
        For i = 0 To Len(pathexe)
            If Mid(pathexe, Len(pathexe) - i, 1) = "\" Then
                frep = Left(pathexe, Len(pathexe) - 1 - i)
                Exit For
            End If
        Next i
        ChDir((frep))
        Exit Sub
        Resume Next
    End Sub


    ''' <summary>
    ''' Reorders DD/MM/YYYY HH:NN text into YYYYMMDDHHNN by fixed positions. A date-only input
    ''' yields just YYYYMMDD, because Mid past the end returns an empty string.
    ''' </summary>
    Public Function DateDBToDateSSV(ByRef pDateDB As String) As String

        DateDBToDateSSV = Mid(pDateDB, 7, 4) + Mid(pDateDB, 4, 2) + Mid(pDateDB, 1, 2) + Mid(pDateDB, 12, 2) + Mid(pDateDB, 15, 2)

    End Function

    ''' <summary>
    ''' Reads packed digits: each character code is written as two hex digits and the concatenation
    ''' is parsed by Val. For example, codes &amp;H12 and &amp;H34 give 1234. A nibble above 9
    ''' becomes a letter, where Val stops, so &amp;H1A gives 1.
    ''' </summary>
    Public Function Bcd2Long(ByRef p As String) As Integer
        Dim i As Short
        Dim o As Byte
        Dim tampon As String
        tampon = ""
        For i = 1 To Len(p)
            o = Asc(Mid(p, i, 1))
            If Len(Hex(o)) = 1 Then
                tampon = tampon + "0" + Hex(o)
            Else
                tampon = tampon + Hex(o)
            End If
        Next
        Bcd2Long = Val(tampon)
    End Function
    ''' <summary>
    ''' Renumbers TabIndex by screen position. Each control's index, top and left are stored in wka,
    ''' in twips, adding the offsets of up to two parent containers. An insertion sort builds wko in
    ''' descending order of the primary coordinate (top in horizontal mode, left in vertical mode),
    ''' with ties broken by the other coordinate. TabIndex is then assigned from the end of wko
    ''' upwards, so the top-left control gets 1. On Error Resume Next skips any control that fails.
    ''' </summary>
    Public Sub AutoTabIndex(ByRef f As Form, ByRef mode_vertical As Boolean)

        'Le 16/01/01 doit etre appelle avant la construction de la structure en fin d'initialisation
        On Error Resume Next
        ' With fewer than two controls there is nothing to order.
        If f.Controls.Count < 2 Then
            Exit Sub
        End If
        Dim i, j, k, l As Integer
        Dim wka(3, f.Controls.Count) As Integer
        Dim index, index2, index3 As Short
        Dim flag As Boolean
        Dim wko(3, f.Controls.Count) As Object

        ' Every control first receives its collection index as TabIndex; that value stays in place
        ' for controls skipped in the final pass.
        For i = 0 To f.Controls.Count - 1
            wka(1, i + 1) = i
            wka(2, i + 1) = CInt(ImprimanteUtil._PixelsToTwipsY(f.Controls(i).Top))
            wka(3, i + 1) = CInt(ImprimanteUtil._PixelsToTwipsX(f.Controls(i).Left))
            ' Positions are made relative to the form by adding the parent's and grandparent's
            ' offsets; deeper nesting is not added.
            If f.Controls(i).Parent.Name <> f.Name Then
                wka(2, i + 1) = wka(2, i + 1) + ImprimanteUtil._PixelsToTwipsY(f.Controls(i).Parent.Top)
                wka(3, i + 1) = wka(3, i + 1) + ImprimanteUtil._PixelsToTwipsX(f.Controls(i).Parent.Left)
                If f.Controls(i).Parent.Parent.Name <> f.Name Then
                    wka(2, i + 1) = wka(2, i + 1) + ImprimanteUtil._PixelsToTwipsY(f.Controls(i).Parent.Parent.Top)
                    wka(3, i + 1) = wka(3, i + 1) + ImprimanteUtil._PixelsToTwipsX(f.Controls(i).Parent.Parent.Left)
                End If
            End If
            f.Controls(i).TabIndex = i
        Next i

        ' index names the primary sort column of wka and wko, and index2 the tie-breaker. Column 2
        ' holds top and column 3 holds left.
        If mode_vertical Then
            index = 3
            index2 = 2
        Else
            index = 2
            index2 = 3
        End If
        wko(1, 1) = wka(1, 1)
        wko(2, 1) = wka(2, 1)
        wko(3, 1) = wka(3, 1)

        j = 1
        For i = 2 To f.Controls.Count
            flag = False
            For k = 1 To j
                ' Control i is inserted before the first kept entry it equals or exceeds, after
                ' entries k to j shift one place down. For example, in horizontal mode two
                ' controls at top 100 with lefts 10 and 50 end as 50 then 10, and the reversed
                ' final pass gives left 10 the lower tab index.
                If (wka(index, i) > wko(index, k)) Or ((wka(index, i) = wko(index, k)) And (wka(index2, i) >= wko(index2, k))) Then
                    flag = True
                    For l = j To k Step -1
                        wko(1, l + 1) = wko(1, l)
                        wko(2, l + 1) = wko(2, l)
                        wko(3, l + 1) = wko(3, l)
                    Next l
                    wko(1, k) = wka(1, i)
                    wko(2, k) = wka(2, i)
                    wko(3, k) = wka(3, i)
                    j = j + 1
                    Exit For
                End If
            Next k
            ' A control smaller than every kept entry is appended at the end.
            If Not flag Then
                j = j + 1
                wko(1, j) = wka(1, i)
                wko(2, j) = wka(2, i)
                wko(3, j) = wka(3, i)
            End If
        Next i

        ' Walking wko from the end gives ascending order. Entries with a zero primary or secondary
        ' coordinate keep their first-pass index and use no number.
        index3 = 1
        For i = f.Controls.Count To 1 Step -1
            If (wko(index, i) <> 0) And (wko(index2, i) <> 0) Then
                f.Controls.Item(wko(1, i)).TabIndex = index3
                index3 = index3 + 1
            End If
        Next i

    End Sub


    ''' <summary>
    ''' Opens the file for reading with shared read access and OPEN_EXISTING, reads its size with
    ''' GetFileSize and closes the handle. Only a VB runtime error maps to -1.
    ''' </summary>
    Public Function TailleFichier(ByRef p As String) As Integer
        On Error GoTo erreur
        Dim tpattr As Integer
        Dim phandle As Integer
        Dim dwsfile As Integer
        Dim security_desc As SECURITY_ATTRIBUTES
        phandle = CreateFile(p, &H80000000, 1, security_desc, 3, &H80, 0)
        tpattr = GetFileSize(phandle, dwsfile)
        Call CloseHandle(phandle)
        TailleFichier = tpattr
        Exit Function
erreur:
        TailleFichier = -1
    End Function

    ''' <summary>
    ''' Deletes p and ignores any error, such as a missing or locked file; no result is assigned.
    ''' </summary>
    Public Function DetruireFichier(ByRef p As String) As Object
        On Error Resume Next
        Kill(p)
    End Function
    ''' <summary>
    ''' Starts the program and waits for it to end. Shell returns the process ID, and the loop pumps
    ''' messages while OpenProcess with SYNCHRONIZE still obtains a handle for that ID, closing each
    ''' handle at once. When the handle call returns 0, the ID is returned.
    ''' </summary>
    Public Function ShellSynchrone(ByRef pathname As String, ByRef windowsstyle As Integer) As Integer
        Const SYNCHRONIZE As Integer = &H100000
        Dim numproc As Integer
        Dim iresu As Integer
        numproc = Shell(pathname, windowsstyle)
        Do
            System.Windows.Forms.Application.DoEvents()
            iresu = OpenProcess(SYNCHRONIZE, 1, numproc)
            If iresu Then Call CloseHandle(iresu)
        Loop While iresu <> 0
        ShellSynchrone = numproc
    End Function

    ''' <summary>
    ''' Makes sure each display and logging key in the Options section of fisisv32.ini exists. A key
    ''' is written with 0 only when reading it returns nothing, so values already set are kept. The
    ''' buffer is reset before each read.
    ''' </summary>
    Public Sub CreationLignesAffichageFISISV32INI()
        Dim messageslider As String
        Dim sliderflag As Integer
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsSSV", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsSSV", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageMessages", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageMessages", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsFSE", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsFSE", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsLot", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsLot", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsTLA", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsTLA", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsSRTControleComplet", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsSRTControleComplet", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsSRTConsulterDonnee", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsSRTConsulterDonnee", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsSRTModifierDonnee", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsSRTModifierDonnee", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsSRTAnnulerModification", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsSRTAnnulerModification", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsSRTAppliquerRegle", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsSRTAppliquerRegle", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsSRTControlerDonnees", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsSRTControlerDonnees", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsSTSAssistance", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsSTSAssistance", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsSTSTarification", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsSTSTarification", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "AffichageBlocsDebug", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "AffichageBlocsDebug", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "FichierSeul", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "FichierSeul", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "LogErreurSV", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "LogErreurSV", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "DumpAll", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "DumpAll", "0", fisisv32ini)
        End If
        messageslider = Space(255)
        If GetPrivateProfileString("Options", "DumpLast", "", messageslider, 255, fisisv32ini) = 0 Then
            sliderflag = WritePrivateProfileString("Options", "DumpLast", "0", fisisv32ini)
        End If

    End Sub

    '********************************************************************************
    '* Parametres generaux (gestion)                                                                        *
    '********************************************************************************
    Public Function getParametre(ByVal parametre As PARAMETRES_GENERAUX) As PARAM_DBGRID_ligne
        ' Builds the descriptor of one general parameter. The Select Case fills its label, table
        ' key, default, type, length limits and flags. The current value is then read from bdd
        ' with that default and copied to ValeurInitiale. An enum value not listed leaves the
        ' descriptor empty before the read.
        getParametre = New PARAM_DBGRID_ligne()

        Select Case parametre
            Case PARAMETRES_GENERAUX.PMSS
                getParametre.nom = "Plafond Mensuel de la Sécurité Sociale (en centimes d'€)"
                getParametre.NomDansTable = "PMSS"
                getParametre.valeurDefaut = "294600"
                getParametre.Type = "N"
                getParametre.modifiable = True
                getParametre.LongueurMin = 1
                getParametre.longueurmax = 8
                getParametre.Obligatoire = True
            Case PARAMETRES_GENERAUX.TAUX_DA
                getParametre.nom = "Taux Conventionnel du DA (en millièmes)"
                getParametre.NomDansTable = "TAUX_DA"
                getParametre.valeurDefaut = "1750"
                getParametre.Type = "N"
                getParametre.modifiable = True
                getParametre.LongueurMin = 1
                getParametre.longueurmax = 5
                getParametre.Obligatoire = True
            Case PARAMETRES_GENERAUX.TAUX_DM
                getParametre.nom = "Taux Conventionnel du DM (en millièmes)"
                getParametre.NomDansTable = "TAUX_DM"
                getParametre.valeurDefaut = "1500"
                getParametre.Type = "N"
                getParametre.modifiable = True
                getParametre.LongueurMin = 1
                getParametre.longueurmax = 5
                getParametre.Obligatoire = True
            Case PARAMETRES_GENERAUX.VAL_CS
                getParametre.nom = "Valeur de la CS en métropole (en centimes d'€)"
                getParametre.NomDansTable = "VAL_CS"
                ' The CS default comes from the tariff table for the current practitioner
                ' situation, so bdd and situcps(situec) must be ready. LireTarifStandard
                ' multiplies prixconv by 100, so a stored 23 yields 2300, matching the cents in
                ' the label; 2300 is also the fallback.
                getParametre.valeurDefaut = LireTarifStandard("CS", "2300")
                getParametre.Type = "N"
                getParametre.modifiable = True
                getParametre.LongueurMin = 1
                getParametre.longueurmax = 7
                getParametre.Obligatoire = False
            Case PARAMETRES_GENERAUX.VAL_MPC
                getParametre.nom = "Valeur de la MPC en métropole (en centimes d'€)"
                getParametre.NomDansTable = "VAL_MPC"
                getParametre.valeurDefaut = LireTarifStandard("MPC", "200")

                getParametre.Type = "N"
                getParametre.modifiable = True
                getParametre.LongueurMin = 1
                getParametre.longueurmax = 7
                getParametre.Obligatoire = False
            Case PARAMETRES_GENERAUX.VAL_MCS
                getParametre.nom = "Valeur de la MCS en métropole (en centimes d'€)"
                getParametre.NomDansTable = "VAL_MCS"
                getParametre.valeurDefaut = LireTarifStandard("MCS", "300")

                getParametre.Type = "N"
                getParametre.modifiable = True
                getParametre.LongueurMin = 1
                getParametre.longueurmax = 7
                getParametre.Obligatoire = False
            Case PARAMETRES_GENERAUX.VAL_MCC
                getParametre.nom = "Valeur de la MCC en métropole (en centimes d'€)"
                getParametre.NomDansTable = "VAL_MCC"
                getParametre.valeurDefaut = "327"
                getParametre.Type = "N"
                getParametre.modifiable = True
                getParametre.LongueurMin = 1
                getParametre.longueurmax = 7
                getParametre.Obligatoire = False
            Case PARAMETRES_GENERAUX.VAL_MPC_HM
                getParametre.nom = "Valeur de la MPC hors métropole (en centimes d'€)"
                getParametre.NomDansTable = "VAL_MPC_HM"
                getParametre.valeurDefaut = ""
                getParametre.Type = "N"
                getParametre.modifiable = True
                getParametre.LongueurMin = 1
                getParametre.longueurmax = 7
                getParametre.Obligatoire = False
            Case PARAMETRES_GENERAUX.VAL_MCS_HM
                getParametre.nom = "Valeur de la MCS hors métropole (en centimes d'€)"
                getParametre.NomDansTable = "VAL_MCS_HM"
                getParametre.valeurDefaut = ""
                getParametre.Type = "N"
                getParametre.modifiable = True
                getParametre.LongueurMin = 1
                getParametre.longueurmax = 7
                getParametre.Obligatoire = False
            Case PARAMETRES_GENERAUX.VAL_MCC_HM
                getParametre.nom = "Valeur de la MCC hors métropole (en centimes d'€)"
                getParametre.NomDansTable = "VAL_MCC_HM"
                getParametre.valeurDefaut = ""
                getParametre.Type = "N"
                getParametre.modifiable = True
                getParametre.LongueurMin = 1
                getParametre.longueurmax = 7
                getParametre.Obligatoire = False
            Case PARAMETRES_GENERAUX.ACTE_HP
                getParametre.nom = "Acte de référence pour le calcul du plafond hors parcours"
                getParametre.NomDansTable = "ACTE_HP"
                getParametre.valeurDefaut = "CS+MPC"
                getParametre.Type = "A"
                getParametre.modifiable = True
                getParametre.LongueurMin = 1
                getParametre.longueurmax = 15
                getParametre.Obligatoire = True
                getParametre.ForcerMajuscule = True
            Case PARAMETRES_GENERAUX.TAUX_UNCAM
                getParametre.nom = "Taux UNCAM pour le calcul du plafond hors parcours (en millièmes)"
                getParametre.NomDansTable = "TAUX_UNCAM"
                getParametre.valeurDefaut = 1000
                getParametre.Type = "N"
                getParametre.modifiable = True
                getParametre.LongueurMin = 4
                getParametre.longueurmax = 6
                getParametre.Obligatoire = True
                getParametre.ForcerMajuscule = True
        End Select

        ' LireParametre returns the stored value or, when it is absent, the default chosen above.
        getParametre.valeur = interface_entree_generale_librairie.LireParametre(bdd, getParametre.NomDansTable, getParametre.valeurDefaut)
        getParametre.ValeurInitiale = getParametre.valeur

        Return getParametre
    End Function

    ''' <summary>
    ''' Writes the updater's arguments into FISImaj.ini, a bare name the profile API resolves in the
    ''' Windows directory. It then starts FISImaj.exe without waiting: with -download when Download
    ''' is set in the tcsoin ini, otherwise with -verif when Verif is set. On Error Resume Next
    ''' ignores all errors.
    ''' </summary>
    Public Sub Lancement_FISImaj()
        On Error Resume Next
        Dim _retour As Object

        _retour = WritePrivateProfileString("arguments", "logiciel", "TransCAM", "FISImaj.ini")

        _retour = WritePrivateProfileString("arguments", "cheminlogiciel", Trim(My.Application.Info.DirectoryPath), "FISImaj.ini")


        ' The version is written as two-digit major and minor and a five-digit revision; for
        ' example, 2.3 revision 145 gives 02.03.00145.
        Dim _version As String = My.Application.Info.Version.Major.ToString("00") & "." & My.Application.Info.Version.Minor.ToString("00") & "." & My.Application.Info.Version.Revision.ToString("00000")
        _retour = WritePrivateProfileString("arguments", "version", _version, "FISImaj.ini")

        _retour = WritePrivateProfileString("arguments", "fichierini", tcecini, "FISImaj.ini")

        If Dir(My.Application.Info.DirectoryPath & "\FISImaj.exe", FileAttribute.Normal) <> "" Then
            If GetPrivateProfileint("FISImaj", "Download", 0, tcecini) <> 0 Then
                ' Shell style 2 starts the updater minimised with focus.
                Shell(My.Application.Info.DirectoryPath & "\FISImaj.exe -download", 2)
            Else
                If GetPrivateProfileint("FISImaj", "Verif", 0, tcecini) <> 0 Then
                    Shell(My.Application.Info.DirectoryPath & "\FISImaj.exe -verif", 2)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the majSaisies dialog only when CCAMmod.getListeSaisies finds entries for the given
    ''' old table date. Exceptions are shown in a message box and not rethrown, so callers carry on.
    ''' </summary>
    Public Sub verifierSaisiesEnregistrees(dateOldCCAM As Date)
        Try
            Dim form_majSaisies As New majSaisies()
            form_majSaisies.dateOldCCAM = dateOldCCAM
            Dim listeSaisies As Dictionary(Of Integer, String) = CCAMmod.getListeSaisies(True, form_majSaisies.valeurAnciennePAV, form_majSaisies.dateOldCCAM)
            If listeSaisies.Count > 0 Then
                form_majSaisies.listeSaisiesModifiees = listeSaisies
                form_majSaisies.ShowDialog()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Applies files delivered next to the executable. A table_v2.srt there replaces the installed
    ''' one when it is not older by day, after the installed copy is saved as .old, and the
    ''' delivered copy is then deleted in every case. Without that replacement, the ini paths are
    ''' resolved again and a pending actesNGAPModifies list triggers the entry check; that key is
    ''' then cleared. Finally, orgadest CSV files of version 360 or above are imported and archived
    ''' once per launch.
    ''' </summary>
    Public Sub miseajour_manuelle_autres_fichiers()
        Dim l As Integer
        Dim message As String = Space(255)
        Dim rep_sesam As String
        Dim rep_srt As String
        Dim faitdirection As Boolean = False

        If Dir(My.Application.Info.DirectoryPath & "\table_v2.srt", FileAttribute.Normal) <> "" Then
            message = Space(255)
            ' The SRT directory comes from the [SRT] section of the sesam ini named in
            ' fisisv32.ini. Nothing is copied when either key is missing or no installed table
            ' exists.
            l = GetPrivateProfileString("options", "sesamini", "sesam.ini", message, 255, fisisv32ini)
            If l > 0 Then
                rep_sesam = Left(message, l)
                message = Space(255)
                l = GetPrivateProfileString("SRT", "RepertoireTable", "", message, 255, rep_sesam)
                If l > 0 Then

                    rep_srt = Left(message, l)
                    If Dir(rep_srt & "\table_v2.srt", FileAttribute.Normal) <> "" Then
                        ' yyyyMMdd strings have a fixed width, so string order equals date order;
                        ' the copy runs when the delivered file is from the same day or newer.
                        If FileDateTime(My.Application.Info.DirectoryPath & "\table_v2.srt").ToString("yyyyMMdd") < FileDateTime(rep_srt & "\table_v2.srt").ToString("yyyyMMdd") Then
                        Else
                            Try
                                ' The installed table's date is taken before that table is
                                ' overwritten, so verifierSaisiesEnregistrees compares against the
                                ' old table.
                                Dim dateOldCCAM As Date = FileDateTime(rep_srt & "\table_v2.srt")

                                FileCopy(rep_srt & "\table_v2.srt", rep_srt & "\table_v2.srt.old")
                                FileCopy(My.Application.Info.DirectoryPath & "\table_v2.srt", rep_srt & "\table_v2.srt")
                                teleservices_librairie.afficherPopUp("Mise a jour de la CCAM V2 par la version du : " & FileDateTime(My.Application.Info.DirectoryPath & "\table_v2.srt"), popupErreurType.attention)
                                faitdirection = True
                                verifierSaisiesEnregistrees(dateOldCCAM)
                            Catch e As Exception
                                teleservices_librairie.afficherPopUp("Erreur " & e.Message & " lors de la copie fichier : " & My.Application.Info.DirectoryPath & "\table_v2.srt", popupErreurType.attention)
                            End Try
                        End If
                    End If
                End If
            End If
            ' The delivered file is deleted even when it was older or could not be copied.
            Try
                Kill(My.Application.Info.DirectoryPath & "\table_v2.srt")
            Catch e As Exception
                teleservices_librairie.afficherPopUp("Erreur " & e.Message & " lors de la suppression du fichier : " & My.Application.Info.DirectoryPath & "\table_v2.srt", popupErreurType.attention)
            End Try

        End If
        interface_entree_generale_librairie.Log("verificationSaisiesEnregistreesFaite")
        ' Same resolution as recupererCheminTcSoinIni and recupererCheminFisisv32Ini, except that
        ' nomApplication is not consulted.
        If Not faitdirection Then

            If Command() = "" Or IsNumeric(Command()) Then

                tcecini = "tcsoin.ini"


                If Not System.IO.File.Exists(Application.StartupPath & "\" & tcecini) Then

                    Try
                        Dim c As Integer
                        Dim messageSysteme As String = Space(255)
                        c = GetWindowsDirectory(messageSysteme, 255)
                        Dim systeme As String = Left(messageSysteme, c)

                        System.IO.File.Copy(systeme + "\" + tcecini, Application.StartupPath + "\" + tcecini)
                        tcecini = Application.StartupPath + "\" + tcecini

                    Catch ex As Exception

                    End Try

                Else
                    tcecini = Application.StartupPath & "\" & tcecini
                End If


            Else
                tcecini = Command()

            End If
            fisisv32ini = "fisisv32.ini"


            If Not System.IO.File.Exists(Application.StartupPath & "\" & fisisv32ini) Then

                Try
                    Dim c As Integer
                    Dim messageSysteme As String = Space(255)
                    c = GetWindowsDirectory(messageSysteme, 255)
                    Dim systeme As String = Left(messageSysteme, c)

                    System.IO.File.Copy(systeme + "\" + fisisv32ini, Application.StartupPath + "\" + fisisv32ini)
                    fisisv32ini = Application.StartupPath + "\" + fisisv32ini

                Catch ex As Exception

                End Try

            Else
                fisisv32ini = Application.StartupPath & "\" & fisisv32ini
            End If
            Dim messageEnregistrer As String
            Dim valeurEnregistrer As String
            messageEnregistrer = Space(255)
            ' A non-empty actesNGAPModifies triggers the check with Date.MinValue as the old table
            ' date.
            l = GetPrivateProfileString("general", "actesNGAPModifies", "", messageEnregistrer, 255, tcecini)
            valeurEnregistrer = Trim(Left(messageEnregistrer, l))
            If valeurEnregistrer.Length > 0 Then
                verifierSaisiesEnregistrees(Date.MinValue)
                faitdirection = True
            End If
        End If
        ' The key is cleared on every launch, so a pending list is processed only once.
        l = WritePrivateProfileString("general", "actesNGAPModifies", "", tcecini)

        ' The flag is set to 0 during the import and back to 1 after the loop. If the process
        ' stops inside the loop, the key stays 0 and later launches skip the import.
        If GetPrivateProfileint("general", "majOrgadestAuLancement", 1, tcecini) = 1 Then
            l = WritePrivateProfileString("general", "majOrgadestAuLancement", "0", tcecini)

            interface_entree_generale_librairie.Log("Charger fichier orgadest")
            Dim filesOrgaDest As String()
            filesOrgaDest = Directory.GetFiles(My.Application.Info.DirectoryPath, "orgadest*.csv", SearchOption.TopDirectoryOnly)
            For indice1 As Integer = 0 To filesOrgaDest.Length - 1
                Dim filename As String = Path.GetFileName(filesOrgaDest(indice1))
                ' Characters 9 to 14 follow the orgadest prefix. Uppercase V and dots are removed,
                ' and String.Replace is case-sensitive. For example, orgadestV3.60.csv gives
                ' V3.60. and then 360, while orgadestV360.csv gives 360c and is skipped.
                Dim extension As String = Trim(Mid(filename, 9, 6))
                extension = extension.Replace("V", "")
                extension = extension.Replace(".", "")
                If IsNumeric(extension) Then
                    If Convert.ToUInt32(extension) >= 360 Then
                        Dim messageBase As String = Space(255)
                        l = GetPrivateProfileString("general", "basefactu", "", messageBase, 250, tcecini)
                        If l > 0 Then
                            accesbd32.basefactu = Left(messageBase, l)
                        Else
                            accesbd32.basefactu = "c:\transcam\bd\sesam32.mdb"
                        End If
                        ' The billing base path is reread from the tcsoin ini and opened only when
                        ' accesbd32.bdd is Nothing.
                        If accesbd32.bdd Is Nothing Then
                            bdd = accesbd32.ouvrirBase(accesbd32.basefactu)
                        End If
                        ' Needs situcps(situec) to be set, since its field 13 supplies the
                        ' speciality code.
                        interface_entree_vitale.initialiserListeSaisieActes(CInt(Val(situcps(situec).Fields(13))))
                        Try
                            interface_entree_generale_librairie.Log("Charger fichier orgadest2")
                            If Interface_entree_librairie.chargerFichierOrgadest(My.Application.Info.DirectoryPath & "\" & filename) Then

                            End If
                            ' After loading, the CSV is moved into the orgadest subfolder, or
                            ' deleted when an archived copy of that name already exists. Either
                            ' way the executable's folder no longer holds the file, so it is not
                            ' imported again.
                            If Not Directory.Exists(My.Application.Info.DirectoryPath & "\orgadest\") Then
                                Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\orgadest\")
                            End If
                            If File.Exists(My.Application.Info.DirectoryPath & "\orgadest\" & filename) Then
                                File.Delete(My.Application.Info.DirectoryPath & "\" & filename)
                            Else
                                interface_entree_generale_librairie.Log("Charger fichier orgadest File.Move")
                                File.Move(My.Application.Info.DirectoryPath & "\" & filename, My.Application.Info.DirectoryPath & "\orgadest\" & filename)
                            End If
                            interface_entree_generale_librairie.Log("File.Exists")
                            If File.Exists(My.Application.Info.DirectoryPath & "\" & filename) Then
                                File.Delete(My.Application.Info.DirectoryPath & "\" & filename)
                            End If
                        Catch ex As Exception
                            interface_entree_generale_librairie.Log(ex.Message & vbCrLf & ex.StackTrace)
                        End Try
                    End If
                End If
            Next indice1
            l = WritePrivateProfileString("general", "majOrgadestAuLancement", "1", tcecini)

        End If
    End Sub


    ''' <summary>
    ''' Returns the libelle of the specialites row with that code, or an empty string when no row
    ''' exists. The integer code is appended unquoted to the SQL.
    ''' </summary>
    Public Function LibelleSpecialite(codespecia As Integer) As String

        Dim rs As Recordset
        rs = bdd.OpenRecordset("select libelle from specialites where code=" & codespecia, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs.EOF Then
            LibelleSpecialite = ""
        Else
            LibelleSpecialite = rs.Fields("libelle").Value
        End If
    End Function
    ''' <summary>
    ''' Takes field 13 of the current situation, with empty handled by zerosivide, and pads it to
    ''' two digits; for example, 5 becomes 05.
    ''' </summary>
    Public Function RecupererSpecialitePratEC() As String

        RecupererSpecialitePratEC = CStr(fonctionsCommunes.zerosivide(situcps(situec).Fields(13))).PadLeft(2, "0"c)
    End Function
    ''' <summary>
    ''' Maps the speciality to a category code, and health-centre mode always gives 0. The Case
    ''' values are numbers, so the padded string is compared numerically: 39 gives 3, and 05 falls
    ''' to Case Else and gives 1.
    ''' </summary>
    Public Function RecupererCategoriePratEC() As String

        Dim specialite As String
        If modecentredesante Then
            Return "0"
        End If
        specialite = RecupererSpecialitePratEC()
        Select Case specialite

            Case 50
                Return "2"
            Case 39, 40
                Return "3"
            Case 19, 36
                Return "4"
            Case 21
                Return "5"
            Case 24
                Return "6"
            Case 26
                Return "7"
            Case 27
                Return "8"
            Case 28, 29
                Return "9"
            Case Else
                Return "1"
        End Select
    End Function


    ''' <summary>
    ''' Returns the conventional price of an act, multiplied by 100, as text. It first takes the
    ''' newest row matching the practitioner's speciality (field 13), zone (field 14), convention
    ''' (field 12) and the act. Failing that, it takes the newest row for the act in any situation,
    ''' and finally ValeurDefaut. Single quotes in acte are doubled so the SQL literal stays intact,
    ''' and the table name carries the posteuro suffix.
    ''' </summary>
    Public Function LireTarifStandard(ByRef acte As String, ByRef ValeurDefaut As String) As String
        Dim strquery As String
        Dim strqueryderniere As String
        Dim rs As Recordset

        Dim codespecialitepsinitiateur As Short
        Dim codezone As Short
        Dim codeconvention As Short

        codespecialitepsinitiateur = CShort(fonctionsCommunes.zerosivide(situcps(situec).Fields(13)))
        codezone = CShort(fonctionsCommunes.zerosivide(situcps(situec).Fields(14)))
        codeconvention = CShort(fonctionsCommunes.zerosivide(situcps(situec).Fields(12)))

        Dim acteSql As String = Replace(acte, "'", "''")

        strquery = "select * from prixprest" & posteuro & " where specia=" & codespecialitepsinitiateur & " and zonetarif=" & codezone & " and convention=" & codeconvention & " and prestation='" & acteSql & "' order by debutvalid desc"
        strqueryderniere = "select * from prixprest" & posteuro & " where prestation='" & acteSql & "' order by debutvalid desc"

        rs = bdd.OpenRecordset(strquery, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs.EOF Then
            rs = bdd.OpenRecordset(strqueryderniere, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If
        ' When a row exists, prixconv goes through zerosinull and is multiplied by 100; for
        ' example, 2.3 gives 230.
        If rs.EOF Then
            LireTarifStandard = ValeurDefaut
        Else
            'IFPM 16822
            LireTarifStandard = fonctionsCommunes.zerosinull(rs.Fields("prixconv")) * 100
        End If
        rs.Close()
        rs = Nothing
    End Function
    ''' <summary>
    ''' Same two-step lookup as LireTarifStandard, but it returns prixconv unscaled as a Single, or
    ''' ValeurDefaut when no row matches.
    ''' </summary>
    Public Function LireTarifSSStandard(acte As String, ValeurDefaut As Single) As Single
        Dim response As Single
        Dim strquery As String
        Dim strqueryderniere As String
        Dim rs As Recordset

        Dim codespecialitepsinitiateur As Short
        Dim codezone As Short
        Dim codeconvention As Short


        codespecialitepsinitiateur = CShort(fonctionsCommunes.zerosivide(situcps(situec).Fields(13)))
        codezone = CShort(fonctionsCommunes.zerosivide(situcps(situec).Fields(14)))
        codeconvention = CShort(fonctionsCommunes.zerosivide(situcps(situec).Fields(12)))

        Dim acteSql As String = Replace(acte, "'", "''")

        strquery = "select * from prixprest" & posteuro & " where specia=" & codespecialitepsinitiateur & " and zonetarif=" & codezone & " and convention=" & codeconvention & " and prestation='" & acteSql & "' order by debutvalid desc"
        strqueryderniere = "select * from prixprest" & posteuro & " where prestation='" & acteSql & "' order by debutvalid desc"

        rs = bdd.OpenRecordset(strquery, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs.EOF Then
            rs = bdd.OpenRecordset(strqueryderniere, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If
        If rs.EOF Then
            response = ValeurDefaut
        Else
            response = rs.Fields("prixconv").Value
        End If
        rs.Close()
        rs = Nothing
        Return response
    End Function

    ''' <summary>
    ''' Kills every running process with the given name, given without .exe. When a message is
    ''' supplied, it waits for each process to exit and shows the message if the exit code is
    ''' nonzero. Any exception, such as access denied, ends the loop silently, so later processes
    ''' are left running.
    ''' </summary>
    Public Sub KillProcess(ByRef NameProcess As String, ByRef ExeToShellIfCantKill As String, ByRef MessageIfKillOK As String)
        Try
            If NameProcess <> "" Then
                Dim p As Process()
                Dim int As Integer

                p = Process.GetProcessesByName(NameProcess)
                For int = 0 To p.Count - 1
                    p(int).Kill()
                    If Len(Trim(MessageIfKillOK)) > 0 Then
                        p(int).WaitForExit()
                        If p(int).ExitCode <> 0 Then
                            teleservices_librairie.afficherPopUp(Trim(MessageIfKillOK), popupErreurType.information)
                        End If
                    End If
                Next

            End If
        Catch e As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Restarts the SRT library in the mode matching the current situation and records that mode in
    ''' fisisv32.ini, where VerificationSysteme reads conv1 and conv2 at the next start. With situec
    ''' 0, the library is terminated and not restarted.
    ''' </summary>
    Public Sub trtccammultiples()

        Dim retcode As Object
        retcode = Fisisv32.FISISV_SRT_TermLIB()
        If situec > 0 Then
            ' And binds tighter than Or. Convention 1 always takes mode 0, conventions 2 and 3
            ' take it only when optioncoordination is O, and everything else takes mode 2; for
            ' example, convention 2 without coordination gives mode 2.
            If situcps(situec).Fields(12) = "1" Or (situcps(situec).Fields(12) = "2" Or situcps(situec).Fields(12) = "3") And optioncoordination = "O" Then
                retcode = Fisisv32.FISISV_SRT_InitLIB(0)
                If GetPrivateProfileint("options", "conv1", 0, fisisv32ini) = 0 Then
                    retcode = WritePrivateProfileString("options", "conv1", "1", fisisv32ini)
                End If
            Else
                retcode = Fisisv32.FISISV_SRT_InitLIB(2)
                If GetPrivateProfileint("options", "conv2", 0, fisisv32ini) = 0 Then
                    retcode = WritePrivateProfileString("options", "conv2", "1", fisisv32ini)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks once for the optionTPACS choice, stored under a key prefixed with field 8 of the
    ''' current situation. Values 0 and 1 are kept. Anything else, including the default -1, shows
    ''' the dialog until it returns something other than Cancel; OK stores 0 and any other result
    ''' stores 1.
    ''' </summary>
    Public Sub trtpremierchoixACS()

        If situec > 0 Then
            Dim retcodechoix As Integer
            Dim choix As DialogResult
            optionTPACS = CShort(GetPrivateProfileint("options", situcps(situec).Fields(8) & "optionTPACS", -1, tcecini))
            If (optionTPACS < 0) Or (optionTPACS > 1) Then
                choix = DialogResult.Cancel
                While (choix = DialogResult.Cancel)
                    Dim choixform As New frmchoixtypetpamosocial
                    choix = choixform.ShowDialog
                    choixform.Close()
                End While
                If choix = DialogResult.OK Then
                    retcodechoix = WritePrivateProfileString("options", situcps(situec).Fields(8) & "optionTPACS", "0", tcecini)
                    optionTPACS = 0
                Else
                    retcodechoix = WritePrivateProfileString("options", situcps(situec).Fields(8) & "optionTPACS", "1", tcecini)
                    optionTPACS = 1
                End If
            Else
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only while tiersPayantAMO is absent. An older tpamo of 1 is carried over as 1.
    ''' Health-centre mode writes 1, informs the user and marks applicationTPGFaite. Otherwise the
    ''' ChoixModeTiersPayant dialog is shown. Str(1) writes 1 preceded by a sign space.
    ''' </summary>
    Public Sub trtPremierChoixTiersPayantAMO()

        Dim optiontpamo As Integer
        optiontpamo = GetPrivateProfileint("options", "tiersPayantAMO", -1, tcecini)

        If optiontpamo = -1 Then
            Dim tpamo As Integer
            tpamo = GetPrivateProfileint("options", "tpamo", 0, tcecini)
            If tpamo = 1 Then
                Dim retourTPG As Integer
                retourTPG = WritePrivateProfileString("options", "tiersPayantAMO", Str(1), tcecini)
            Else
                If modecentredesante Then
                    Dim retourTPG As Integer
                    retourTPG = WritePrivateProfileString("options", "tiersPayantAMO", Str(1), tcecini)
                    MessageBox.Show("Selon l'application de la loi sur le Tiers Payant Généralisé, le Tiers Payant sur la part Obligatoire est Maintenant Activé par Défaut")
                    retourTPG = WritePrivateProfileString("general", "applicationTPGFaite", Str(1), tcecini)
                Else
                    Dim choixTPG As New ChoixModeTiersPayant
                    choixTPG.ShowDialog()
                    choixTPG.Close()
                End If

            End If

        End If


    End Sub

    ''' <summary>
    ''' Turns the option on once the configured date has passed. The first ten characters of
    ''' dateOuvertureTPG are converted to Date with the current culture, using a far-future default
    ''' when the key is missing. If today is later, the option is unset or 0 and the change has not
    ''' been applied, then 1 is written, the user is told and applicationTPGFaite is set. A value
    ''' that is not a date raises to the caller.
    ''' </summary>
    Public Sub trtActivationAutoTiersPayantAMO()

        Dim retour As Integer
        Dim message As String = New String(" "c, 256)
        retour = GetPrivateProfileString("general", "dateOuvertureTPG", "31/12/2999", message, 255, tcecini)

        Dim date_TPG As String = Left(message, 10)
        Dim coninstance As Date = date_TPG


        If Date.Today > coninstance Then

            Dim optiontpamo As Integer
            optiontpamo = GetPrivateProfileint("options", "tiersPayantAMO", -1, tcecini)

            If optiontpamo = -1 Or optiontpamo = 0 Then


                Dim applicationTPGFaite As Integer
                applicationTPGFaite = GetPrivateProfileint("general", "applicationTPGFaite", -1, tcecini)

                If applicationTPGFaite = -1 Or applicationTPGFaite = 0 Then
                    Dim retourTPG As Integer
                    retourTPG = WritePrivateProfileString("options", "tiersPayantAMO", Str(1), tcecini)
                    MessageBox.Show("Selon l'application de la loi sur le Tiers Payant Généralisé, le Tiers Payant sur la part Obligatoire est Maintenant Activé par Défaut")
                    retourTPG = WritePrivateProfileString("general", "applicationTPGFaite", Str(1), tcecini)

                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Shows the ChoixRegion dialog while the first two characters of reclamation/codeRegion are
    ''' 00, which is also the default for a missing key.
    ''' </summary>
    Public Sub trtPremierChoixRegion()

        Dim codeRegion As String
        Dim retour As Integer
        Dim message As String = New String(" "c, 256)
        retour = GetPrivateProfileString("reclamation", "codeRegion", "00", message, 255, tcecini)
        codeRegion = Left(message, 2)


        If codeRegion = "00" Then

            Dim formChoixRegion As New ChoixRegion
            formChoixRegion.ShowDialog()
            formChoixRegion.Close()

        End If


    End Sub

    ''' <summary>
    ''' Records the APCV activation once. If appel_APCV is 1 and activation is not yet recorded, a
    ''' confirmation is shown and activationAPCV_Faite is set. Otherwise, once today is past
    ''' date_APCV and activation is not recorded, appel_APCV and activationAPCV_Faite are both set
    ''' with a notice. date_APCV is converted before either test, so a value that is not a date
    ''' raises even in the first case.
    ''' </summary>
    Public Sub activationAutoAPCV()

        Dim date_APCV As String
        Dim retour As Integer
        Dim message As String = New String(" "c, 256)
        retour = GetPrivateProfileString("general", "date_APCV", "31/12/2023", message, 255, tcecini)
        date_APCV = Left(message, 10)

        Dim activationAPCV_Faite As Integer
        Dim appel_APCV As Integer
        activationAPCV_Faite = GetPrivateProfileint("general", "activationAPCV_Faite", 0, tcecini)
        appel_APCV = GetPrivateProfileint("general", "appel_APCV", 0, tcecini)
        Dim coninstance As Date = date_APCV

        If activationAPCV_Faite = 0 And appel_APCV = 1 Then

            Dim retournTPG As Integer

            MessageBox.Show("La compatibilité APCV est à été activé avec succès.")
            retournTPG = WritePrivateProfileString("general", "activationAPCV_Faite", Str(1), tcecini)
        ElseIf Date.Today > coninstance Then
            If activationAPCV_Faite = 0 Then
                Dim retournTPG As Integer

                retournTPG = WritePrivateProfileString("general", "appel_APCV", Str(1), tcecini)
                MessageBox.Show("Selon les consignes de l'assurance maladie, la compatibilité avec l'application carte vitale est a présent activée par défaut.")
                retournTPG = WritePrivateProfileString("general", "activationAPCV_Faite", Str(1), tcecini)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads a string key into a buffer of longueur characters and returns exactly what was copied.
    ''' A missing key returns defaut; an empty string comes back only when the key is present but
    ''' empty, or when defaut is empty.
    ''' </summary>
    Public Function getjcprivateprofilestring(ByVal appname As String, ByVal keyname As String, ByVal defaut As String, ByVal longueur As Integer, ByVal pointini As String) As String
        ' Function complement de la fonction get private profile string qui fait un resultat coherent

        Dim lretour As Integer
        Dim messageretour As String
        messageretour = defaut

        Dim messageretourc As String = Space(longueur)
        lretour = GetPrivateProfileString(appname, keyname, defaut, messageretourc, longueur, pointini)
        If lretour > 0 Then
            messageretour = Mid(messageretourc, 1, lretour)
        Else
            messageretour = ""
        End If

        getjcprivateprofilestring = messageretour

    End Function

    ''' <summary>
    ''' Managed layout of the toolhelp process record passed ByRef to ProcessFirst and ProcessNext:
    ''' nine 32-bit fields, then a 260-character inline file name. Toolhelp requires dwSize to hold
    ''' the structure size before the first call.
    ''' </summary>
    Public Structure PROCESSENTRY32
        Public dwSize As Integer
        Public cntUsage As Integer
        Public th32ProcessID As Integer
        Public th32DefaultHeapID As Integer
        Public th32ModuleID As Integer
        Public cntThreads As Integer
        Public th32ParentProcessID As Integer
        Public pcPriClassBase As Integer
        Public dwFlags As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=260), VBFixedString(260)>
        Public szexeFile() As Char
    End Structure

End Module
End Namespace
