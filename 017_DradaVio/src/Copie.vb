' Runs an installation script line by line: each line is a keyword, a '*', then up to four
' '*'-separated fields. DecomposerInstruction splits those fields into a tInstruction, and
' traiter_fichier dispatches on the keyword. The keywords drive file copies (some unconditional,
' some gated on dates or versions), INI edits, program launches and waits, process kills,
' shortcuts, a machine PATH change, a folder ACL grant and database updates. The helper functions
' near the top find Windows, system and per-user folders through Win32 calls and environment
' variables, and Getpathini decides which copy of an INI file the script should touch. Serious
' failures show a message box and then call MauvaisePioche, which ends the program.
' traiter_fichier and CompterLignes both open the script as file number 1, so their calls must
' never overlap.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Security.AccessControl
Imports System.IO
Imports System.Runtime.InteropServices
Imports IWshRuntimeLibrary

Module Copie

    ''' <summary>
    ''' Holds one decoded instruction. DecomposerInstruction fills the fields in the order
    ''' fic*ori*des*plus. Each keyword reads the fields its own way: usually a file name, a source
    ''' folder, a destination folder and an extra value (an uninstall action, a limit date or
    ''' version, command arguments, a section or key name).
    ''' </summary>
    Public Structure tInstruction
        Dim fic As String
        Dim ori As String
        Dim des As String
        Dim plus As String
    End Structure
    ''' <summary>
    ''' Module-wide flag for the first failed write in MODIFIERSESAM. Once it is set, later failures
    ''' are still logged but no second message box appears for the rest of the run.
    ''' </summary>
    Private sesamdejasignale As Boolean
    ''' <summary>
    ''' Mirrors the toolhelp process entry layout. szexeFile is marshalled inline as a fixed block
    ''' of 260 chars, so the structure has the fixed size the native API expects.
    ''' </summary>
    Public Structure PROCESSENTRY32
        Dim dwSize As Integer
        Dim cntUsage As Integer
        Dim th32ProcessID As Integer
        Dim th32DefaultHeapID As Integer
        Dim th32ModuleID As Integer
        Dim cntThreads As Integer
        Dim th32ParentProcessID As Integer
        Dim pcPriClassBase As Integer
        Dim dwFlags As Integer
        <VBFixedString(260), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=260)> Public szexeFile() As Char
    End Structure

    ''' <summary>
    ''' ANSI call. It copies the variable's value into lpBuffer and returns the number of characters
    ''' copied. It returns 0 when the variable does not exist. When the buffer is too small, it
    ''' returns the size that would be needed.
    ''' </summary>
    Declare Function GetEnvironmentVariable Lib "kernel32" Alias _
    "GetEnvironmentVariableA" (ByVal lpName As String, _
    ByVal lpBuffer As String, _
    ByVal nSize As Integer) As Integer

    ''' <summary>
    ''' Sends a message to the window handle found by FindWindow. With WM_CLOSE this asks that
    ''' window to close.
    ''' </summary>
    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer
    Public Const WM_CLOSE As Integer = &H10
    Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    ''' <summary>
    ''' Writes a NUL-terminated path for the given folder id into a caller-supplied buffer. Passing
    ''' 0 for fCreate means the folder is not created when it is missing.
    ''' </summary>
    Private Declare Function SHGetSpecialFolderPath Lib "shell32.dll" Alias "SHGetSpecialFolderPathA" (ByVal hwndOwner As Integer, ByVal lpszPath As String, ByVal nFolder As Integer, ByVal fCreate As Integer) As Integer
    Private Declare Function GetCurrentProcess Lib "kernel32" () As Integer
    ''' <summary>
    ''' Used by Is64bit to get the handle of an already loaded module by name, so that
    ''' GetProcAddress can look up an export in it.
    ''' </summary>
    Private Declare Function Getmodulehandle Lib "kernel32" Alias "GetModuleHandleA" (ByVal lpName As String) As Integer
    ''' <summary>
    ''' Returns 0 when the module has no export of that name. Is64bit relies on this to check that
    ''' IsWow64Process exists before calling it.
    ''' </summary>
    Public Declare Function GetProcAddress Lib "kernel32" (ByVal hmodule As Integer, ByVal lpProcName As String) As Integer 'Re-dimension Dll path to Return Longint
    ''' <summary>
    ''' Writes True into its ByRef Boolean when the given process runs under WOW64.
    ''' </summary>
    Private Declare Function IsWow64Process Lib "kernel32" (ByVal hProc As Integer, ByRef bWow64Process As Boolean) As Integer

    ''' <summary>
    ''' Fills lpBuffer with the Windows folder path and returns its length, or 0 on failure.
    ''' GetWindowsDir trims the result at the NUL.
    ''' </summary>
    Private Declare Function GetWindowsDirectory Lib "kernel32" _
Alias "GetWindowsDirectoryA" _
(ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    ''' <summary>
    ''' Same buffer contract as GetWindowsDirectory, but returns the system folder.
    ''' GetWindowsSystemDir trims the result the same way.
    ''' </summary>
    Private Declare Function GetSystemDirectory Lib "kernel32" _
Alias "GetSystemDirectoryA" _
(ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    '***********************
    '** KILL DE PROCESSUS **
    '***********************
    Declare Function OpenProcess Lib "kernel32.dll" (ByVal dwDesiredAccess As Integer, ByVal blnheritHandle As Integer, ByVal dwAppProcessId As Integer) As Integer
    ''' <summary>
    ''' Toolhelp enumeration pair: Process32First starts the walk over a snapshot and Process32Next
    ''' advances it. Both fill the ByRef PROCESSENTRY32.
    ''' </summary>
    Declare Function ProcessFirst Lib "kernel32.dll" Alias "Process32First" (ByVal hSnapshot As Integer, ByRef uProcess As PROCESSENTRY32) As Integer
    Declare Function ProcessNext Lib "kernel32.dll" Alias "Process32Next" (ByVal hSnapshot As Integer, ByRef uProcess As PROCESSENTRY32) As Integer
    ''' <summary>
    ''' Takes a snapshot of system state selected by lFlags. The handle it returns is walked with
    ''' ProcessFirst/ProcessNext and must be released with CloseHandle.
    ''' </summary>
    Declare Function CreateToolhelpSnapshot Lib "kernel32.dll" Alias "CreateToolhelp32Snapshot" (ByVal lFlags As Integer, ByRef lProcessID As Integer) As Integer
    Declare Function TerminateProcess Lib "kernel32.dll" (ByVal ApphProcess As Integer, ByVal uExitCode As Integer) As Integer
    Declare Function CloseHandle Lib "kernel32.dll" (ByVal hObject As Integer) As Integer


    ''' <summary>
    ''' Returns the shell path for folder id dossier. The buffer is 256 spaces, the API writes the
    ''' path followed by a NUL, and Left keeps only the characters before that first NUL.
    ''' </summary>
    Function GetSpecialFolderPath(ByVal dossier As Integer, ByVal hwnd As Integer) As String
        Dim strPath As String = Space(256)
        SHGetSpecialFolderPath(hwnd, strPath, dossier, 0)
        GetSpecialFolderPath = Left$(strPath, InStr(strPath, vbNullChar, CompareMethod.Text) - 1)
    End Function

    ''' <summary>
    ''' Returns "" when GetWindowsDirectory reports 0. Otherwise the 255-space buffer is cut at the
    ''' NUL. For example, a buffer of "C:\Windows", a NUL and padding becomes "C:\Windows".
    ''' </summary>
    Public Function GetWindowsDir() As String
        Dim sBuffer As Integer
        Dim lpBuffer As String
        GetWindowsDir = ""
        lpBuffer = Space$(255)
        sBuffer = GetWindowsDirectory(lpBuffer, 255)
        If sBuffer Then
            GetWindowsDir = StringFromBuffer(lpBuffer)
        End If
    End Function

    ''' <summary>
    ''' Reads LOCALAPPDATA into a 32000-char buffer and keeps exactly the returned number of
    ''' characters. When the variable is missing (length 0), it falls back to the shell
    ''' special-folder lookup with folder id 28 and no owner window.
    ''' </summary>
    Function GetlocalappdataDir() As String
        Dim Buffer As String
        Dim Lenght As Long
        Dim Variable As String
        GetlocalappdataDir = ""
        Buffer = Space(32000)
        Variable = "LOCALAPPDATA"
        Lenght = GetEnvironmentVariable(Variable, Buffer, 32000)
        If Lenght > 0 Then
            GetlocalappdataDir = Left(Buffer, Lenght)
        Else
            Dim path As String = GetSpecialFolderPath(28, 0)
            GetlocalappdataDir = path
        End If

    End Function

    ''' <summary>
    ''' Reads ALLUSERSPROFILE. The result is "" when the variable is unset. The value is also
    ''' replaced by the empty path when Dir$ finds a plain file matching it. A bare directory path
    ''' normally makes Dir$ return "", so the value is then kept.
    ''' </summary>
    Function GetallusersprofileDir() As String
        Dim Buffer As String
        Dim Lenght As Long
        Dim Variable As String
        Dim returnfiles As String
        Dim path As String = ""

        GetallusersprofileDir = ""
        returnfiles = ""
        Buffer = Space(32000)
        Variable = "ALLUSERSPROFILE"
        Lenght = GetEnvironmentVariable(Variable, Buffer, 32000)
        If Lenght > 0 Then
            returnfiles = Left$(Buffer, Lenght)
        End If
        If Dir$(returnfiles) <> "" Then
            returnfiles = path
        End If
        GetallusersprofileDir = returnfiles

    End Function


    ''' <summary>
    ''' Builds LOCALAPPDATA plus "\Virtualstore\windows\". The folder is returned only if Dir$ on it
    ''' yields a name. Because the path ends with "\", that happens only when the folder exists and
    ''' holds at least one ordinary file. Otherwise the result is "", which Getpathini takes to mean
    ''' there is no virtual-store copy to consider.
    ''' </summary>
    Function GetlocaliniDir() As String
        Dim Buffer As String
        Dim Lenght As Integer
        Dim Variable As String
        Dim returnfiles As String
        Dim path As String

        GetlocaliniDir = ""
        returnfiles = ""
        path = ""
        Buffer = Space(32000)
        Variable = "LOCALAPPDATA"
        Lenght = GetEnvironmentVariable(Variable, Buffer, 32000)
        If Lenght > 0 Then
            returnfiles = Left$(Buffer, Lenght) + "\Virtualstore\windows\"
        End If

        If Dir$(returnfiles) <> "" Then
            path = returnfiles
        End If
        GetlocaliniDir = path

    End Function

    ''' <summary>
    ''' Chooses which copy of inifile the caller should read or write. First it tries the fixed root
    ''' folder picked by argLogiciel; if the file exists there, that path wins. Otherwise the
    ''' default is windowspath plus inifile. When the virtual-store folder has files, the
    ''' general/datepassage stamps in welrenex.ini decide the choice: a stamp equal to today in the
    ''' Windows copy selects the Windows copy, and a today stamp in the virtual-store copy selects
    ''' the virtual-store file when that file exists. With no today stamp, an existing virtual-store
    ''' file is still preferred over the Windows one.
    ''' </summary>
    Public Function Getpathini(ByRef inifile, ByRef windowspath) As String
        Dim lenght As Integer
        Dim returnfiles As String
        Dim lpBuffer As String
        Dim s As String
        Dim buf As String
        Dim section, cle, valDefaut, nomfich As String
        Dim log_ini As String

        ' Receives GetPrivateProfileString output. Only the first returned-length characters are
        ' meaningful; the rest stays padding.
        lpBuffer = Space(255)
        ' la chaine windowpath est elle termine par \
        If Right(windowspath, 1) = "\" Then
            'rien a faire
        Else
            ' An empty windowspath stays empty, so the fallback result is the bare file name.
            If windowspath <> "" Then
                windowspath = windowspath + "\"
            End If
        End If

        ' argLogiciel picks between two fixed root folders on C:. One is used for a single named
        ' product and the other for everything else. A file found there bypasses every later rule.
        If argLogiciel = "TELTAREX" Then
            returnfiles = "c:\teltarex\" & inifile
        Else
            returnfiles = "c:\DALNERIA\" & inifile
        End If

        ' IO.File.Exists returns False for a missing file and also for an unreadable path, so both
        ' cases fall through to the Windows and virtual-store search.
        If Not (IO.File.Exists(returnfiles)) Then
            ' on va donc chercher l'inifile dans le repertoire windows

            returnfiles = windowspath & inifile
            ' au 2eme passage va verifier si un ini sur c:\Users..... a ete utilise 

            log_ini = GetlocaliniDir()
            ' GetlocaliniDir returns "" when the virtual-store folder is missing or empty. The
            ' Windows copy is then taken directly, without reading any stamp.
            If log_ini <> "" Then
                Try
                    ' lecture de la date de passage de sesam 
                    ' dans welrenex.ini deja copie (section general date passage)
                    ' si la date est la date du jour 
                    ' on utilise le ini de c:\windows


                    If Dir$(windowspath & "welrenex.ini") <> "" Then
                        ' si le fichier existe
                        section = "general"
                        cle = "datepassage"
                        valDefaut = ""
                        nomfich = windowspath & "welrenex.ini"
                        ' Reads general/datepassage with "" as default. A return of 0 means the
                        ' key is absent or empty, so that copy is not considered fresh.
                        lenght = GetPrivateProfileString(section, cle, valDefaut, lpBuffer, 255, nomfich)
                        If lenght > 0 Then
                            s = Mid(lpBuffer, 1, lenght)
                            ' Today in the same eight-digit year-month-day form. A match requires
                            ' the stored stamp to use exactly this digit layout.
                            buf = Format$(Now, "yyyyMMdd")

                            ' The Windows copy carries today's stamp, so it is returned at once
                            ' and the virtual-store checks are skipped.
                            If s = buf Then
                                returnfiles = windowspath & inifile
                                GoTo Exitfunction
                            End If
                        End If
                    End If


                    ' GetlocaliniDir is evaluated again for each path, so each of these calls
                    ' rechecks that the folder still holds files.
                    If Dir$(GetlocaliniDir() + "welrenex.ini") <> "" Then
                        ' si le fichier existe
                        cle = "datepassage"
                        section = "general"
                        valDefaut = ""
                        nomfich = GetlocaliniDir() + "welrenex.ini"

                        lenght = GetPrivateProfileString(section, cle, valDefaut, lpBuffer, 255, nomfich)
                        If lenght > 0 Then
                            s = Mid(lpBuffer, 1, lenght)
                            buf = Format$(Now, "yyyyMMdd")
                            ' A today stamp in the virtual-store welrenex.ini ends the search. The
                            ' virtual-store copy of inifile is used if present; otherwise
                            ' returnfiles keeps the Windows path set before the Try.
                            If s = buf Then
                                If Dir$(GetlocaliniDir() & inifile) <> "" Then
                                    returnfiles = GetlocaliniDir() & inifile
                                End If
                                GoTo Exitfunction
                            End If
                        End If
                    End If

                Catch ex As Exception

                End Try
                ' No fresh stamp was found. An existing virtual-store copy still beats the Windows
                ' one.
                If Dir$(GetlocaliniDir() & inifile) <> "" Then
                    returnfiles = GetlocaliniDir() & inifile
                Else
                    returnfiles = windowspath & inifile
                End If
            Else
                returnfiles = windowspath & inifile
            End If
        End If

' Single exit for all branches, so the function result is assigned in one place.
Exitfunction:
        Getpathini = returnfiles

    End Function

    ''' <summary>
    ''' Returns the WOW64 flag for the current process, or False when kernel32 has no IsWow64Process
    ''' export. The Boolean result variable itself is passed ByRef to receive the flag.
    ''' </summary>
    Function Is64bit() As Boolean
        Dim kernel32adr As Long
        Dim IsWow64adr As Long
        Dim kernel As String

        Is64bit = False
        kernel = "kernel32"
        ' Getmodulehandle only returns a handle for a module already loaded in this process.
        ' kernel32 always is, which makes the later GetProcAddress lookup meaningful.
        kernel32adr = Getmodulehandle(kernel)
        kernel = "IsWow64Process"
        ' The handle is stored as Long and converted with CInt to match the Integer parameter of
        ' the GetProcAddress declaration.
        IsWow64adr = GetProcAddress(CInt(kernel32adr), kernel)
        'Récupération adresse de la dll dans kernel32adr
        'Si résultat >0 alors OK la dll est accessible
        If IsWow64adr > 0 Then
            'passage de adresse IsWow64adr et récupération
            'du flag boolean IsWow64
            IsWow64Process(GetCurrentProcess, Is64bit)
        End If

    End Function

    ''' <summary>
    ''' Uses the .NET special-folder lookup instead of the registry or an environment variable. For
    ''' a 32-bit process on 64-bit Windows, this yields the 32-bit Program Files folder.
    ''' </summary>
    Function GetProgramFilesDir() As String
        Dim programfiledir As String
        programfiledir = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        GetProgramFilesDir = programfiledir
    End Function


    ''' <summary>
    ''' Same pattern as GetWindowsDir: "" when the API returns 0, otherwise the buffer cut at its
    ''' NUL.
    ''' </summary>
    Public Function GetWindowsSystemDir() As String
        Dim sBuffer As Integer
        Dim lpBuffer As String
        GetWindowsSystemDir = ""
        lpBuffer = Space$(255)
        sBuffer = GetSystemDirectory(lpBuffer, 255)
        If sBuffer Then
            GetWindowsSystemDir = StringFromBuffer(lpBuffer)
        End If
    End Function


    ''' <summary>
    ''' Cuts a fixed-size API buffer at the first NUL. For example, "abc", a NUL and padding becomes
    ''' "abc". With no NUL, the whole buffer is returned, padding included.
    ''' </summary>
    Function StringFromBuffer(ByRef buffer As String) As String
        Dim i As Integer
        StringFromBuffer = ""
        i = InStr(buffer, vbNullChar)
        If i > 0 Then
            StringFromBuffer = Left$(buffer, i - 1)
        Else
            StringFromBuffer = buffer
        End If
    End Function


    ''' <summary>
    ''' Runs one program from an EXECUTERSYN-style instruction and blocks until it exits. Exit code
    ''' 0, 1602, 1603 or 1605 returns 0. Any other code asks Abort/Retry/Ignore: Abort returns -1,
    ''' Ignore returns 0, and Retry relaunches the same command. traiter_fichier stops the install
    ''' on -1.
    ''' </summary>
    Function executerSyn(ByVal instruction As String) As Integer
        Dim commande As String
        Dim dinst As tInstruction
        Dim Reponse As MsgBoxResult
        Dim returnfiles As Integer
        Dim taille As Long
        Dim peak As Long
        Dim virtuel As Long
        Dim processus As Process

        ' Field roles here: des is the program, ori is a folder or argument prefix, fic is
        ' appended to ori, and plus holds trailing arguments.
        dinst = DecomposerInstruction(instruction)
        ' commande is only used for the label, the log and the error dialog. The process actually
        ' started is rebuilt below with FileName and Arguments kept separate.
        commande = Chemin(dinst.des)
        If Len(dinst.ori) > 0 Then
            ' Trace, assuming Chemin leaves the fields as they are: des "msiexec", ori "/i
            ' C:\pkg", fic "a.msi" and plus "/qn" give "msiexec /i C:\pkg\a.msi /qn".
            commande = commande + " " + Chemin(dinst.ori)
            If Right(commande, 1) <> "\" Then commande = commande + "\"
        End If
        commande = commande + Chemin(dinst.fic)
        If Len(dinst.plus) Then
            commande = commande + " " + Chemin(dinst.plus)
        End If
        fcMain.Label1.Text = "Execution de : " + commande + " en mode synchrone"
        ' Wait(1) pauses before logging and launching, which gives the label one second on screen.
        Wait(1)
        Log("Execution de : " + commande + " en mode synchrone")
' Retry target. The counters and the Process object are recreated, so a retried run starts from a
' fresh state.
nxtexecuteinstruction:
        peak = 0
        taille = 0
        virtuel = 0
        processus = Nothing
        processus = New Process()
        ' The resolved des is the executable; the remaining fields become the argument string.
        processus.StartInfo.FileName = Chemin(dinst.des)
        processus.StartInfo.Arguments = ""
        If Len(dinst.ori) > 0 Then
            processus.StartInfo.Arguments = Chemin(dinst.ori)
            ' A quoted origin is reopened so fic lands inside the quotes. For example, an origin
            ' of "C:\Pkg" in quotes with fic a.msi becomes "C:\Pkg\a.msi" in quotes. The Mid call
            ' looks at the character just before the closing quote to decide whether a backslash
            ' is needed.
            If Right(processus.StartInfo.Arguments, 1) = """" AndAlso processus.StartInfo.Arguments.Length > 1 Then
                processus.StartInfo.Arguments = processus.StartInfo.Arguments.Substring(0, processus.StartInfo.Arguments.Length - 1) + IIf(Mid(processus.StartInfo.Arguments, processus.StartInfo.Arguments.Length - 1, 1) <> "\", "\", "") + Chemin(dinst.fic) + """"
            Else
                ' Unquoted origin: a backslash is inserted between the folder and fic unless the
                ' origin already ends with one.
                If Right(processus.StartInfo.Arguments, 1) <> "\" Then
                    processus.StartInfo.Arguments = processus.StartInfo.Arguments + "\" + Chemin(dinst.fic)
                Else
                    processus.StartInfo.Arguments = processus.StartInfo.Arguments + Chemin(dinst.fic)
                End If
            End If
        Else
            ' With no origin, the arguments start directly with fic, with no separator before it.
            processus.StartInfo.Arguments = processus.StartInfo.Arguments + Chemin(dinst.fic)
        End If
        If Len(dinst.plus) Then
            processus.StartInfo.Arguments = processus.StartInfo.Arguments + " " + Chemin(dinst.plus)
        End If
        ' Start throws when the program cannot be launched. This function has no handler, so the
        ' error reaches the caller's handler; in traiter_fichier that is Erreurligne for the
        ' current line.
        processus.Start()
        ' WaitForExit(1000) returns False after one second while the process still runs. The body
        ' therefore repeats about once per second and the loop ends as soon as the process exits.
        Do
            If Not processus.HasExited Then
                ' Refresh discards cached values, so each pass reads current memory and CPU
                ' figures rather than those captured at the first access.
                processus.Refresh()
                Console.WriteLine()
                Console.WriteLine("{0} -", processus.ToString())
                Console.WriteLine("-------------------------------------")
                Console.WriteLine("  physical memory usage: {0}", processus.WorkingSet64)
                Console.WriteLine("  base priority: {0}", processus.BasePriority)
                Console.WriteLine("  priority class: {0}", processus.PriorityClass)
                Console.WriteLine("  user processor time: {0}", processus.UserProcessorTime)
                Console.WriteLine("  privileged processor time: {0}", processus.PrivilegedProcessorTime)
                Console.WriteLine("  total processor time: {0}", processus.TotalProcessorTime)
                Console.WriteLine("  PagedSystemMemorySize64: {0}", processus.PagedSystemMemorySize64)
                Console.WriteLine("  PagedMemorySize64: {0}", processus.PagedMemorySize64)
                ' The peak values are overwritten on every pass. After the loop they hold the last
                ' figures read before the process exited.
                peak = processus.PeakPagedMemorySize64
                virtuel = processus.PeakVirtualMemorySize64
                taille = processus.PeakWorkingSet64
                ' Responding reflects whether the process's main window handles messages. It is
                ' informational only and never stops the wait.
                If processus.Responding Then
                    Console.WriteLine("Status = Running")
                Else
                    Console.WriteLine("Status = Not Responding")
                End If
            End If
        Loop While Not processus.WaitForExit(1000)
        returnfiles = 0
        Console.WriteLine()
        Console.WriteLine("Process exit code: {0}", processus.ExitCode)
        ' These three nonzero exit codes are treated the same as 0, with no dialog, and the
        ' function then returns 0.
        If processus.ExitCode <> 0 And Not (processus.ExitCode = 1605) And Not (processus.ExitCode = 1602) And Not (processus.ExitCode = 1603) Then
            Log("Erreur installation : " + Trim(Str(processus.ExitCode)))
            ' The answer sets returnfiles: Retry stores the nonzero exit code, Abort stores -1 and
            ' Ignore stores 0. The test further down reads only that value.
            Reponse = MsgBox("Erreur " + Trim(Str(processus.ExitCode)) + " pendant l'exécution de " + commande, MsgBoxStyle.AbortRetryIgnore)
            If Reponse = MsgBoxResult.Retry Then
                returnfiles = processus.ExitCode
                Log("Erreur installation : retry")
            End If
            If Reponse = MsgBoxResult.Abort Then
                returnfiles = -1
                Log("Erreur installation : abort")
            End If
            If Reponse = MsgBoxResult.Ignore Then
                returnfiles = 0
                Log("Erreur installation : ignore")
            End If
        End If
        Console.WriteLine("Peak physical memory usage of the process: {0}", taille)
        Console.WriteLine("Peak paged memory usage of the process: {0}", peak)
        Console.WriteLine("Peak virtual memory usage of the process: {0}", virtuel)
        ' Close runs only after ExitCode has been read, because ExitCode is no longer available
        ' once the Process object is closed.
        If Not processus Is Nothing Then
            processus.Close()
        End If
        ' Trace: exit code 5 followed by Retry gives returnfiles = 5. Since 5 is neither 0 nor -1,
        ' control jumps back and launches the same command again.
        If returnfiles = 0 Or returnfiles = -1 Then
            GoTo exitfunc
        Else
            GoTo nxtexecuteinstruction
        End If
exitfunc:
        executerSyn = returnfiles
    End Function
    ' passe en francais
    Sub modifierIni(ByVal fichierIni As String, ByVal instruction As String)
        ' Writes one INI key. The instruction is read as key*value*section, so "Port*COM2*Options"
        ' writes Port=COM2 in [Options], with the value passed through Chemin first. Getpathini
        ' decides which copy of fichierIni receives the write.
        Dim dinst As tInstruction
        Dim nomfich As String
        Dim returnfiles As Integer
        Dim Cr_ing As String

        fcMain.Label1.Text = "Modification de " + fichierIni
        dinst = DecomposerInstruction(instruction)
        dinst.ori = Chemin(dinst.ori)
        ' GetWindowsDir() is passed as a temporary value, so the backslash Getpathini appends does
        ' not persist. The path is recomputed by each later Getpathini call in this Sub.
        nomfich = Getpathini(fichierIni, GetWindowsDir())
        If Not System.IO.File.Exists(nomfich) Then
            ' le fichier n'existe pas il va etre creer
            Cr_ing = "Creation du fichier " + nomfich
            Log(Cr_ing)
        End If
        ' WritePrivateProfileString creates the file and section when they are missing. A return
        ' of 0 means the write failed.
        returnfiles = WritePrivateProfileString(dinst.des, dinst.fic, dinst.ori, nomfich)
        If returnfiles = 0 Then
            MsgBox("Modification de" + Getpathini(fichierIni, GetWindowsDir()) + " : erreur " + Trim$(Str$(Err.LastDllError)))
            Log("Modification de" + Getpathini(fichierIni, GetWindowsDir()) + " : erreur " + Trim$(Str$(Err.LastDllError)))
        Else
            Log("Modification de " + Getpathini(fichierIni, GetWindowsDir()) + " : " + dinst.fic + " = " + dinst.ori + " dans " + dinst.des)
        End If
    End Sub
    ' passe en francais pas besoin traitement particulier
    Public Function traiter_fichier(ByRef Fichier As String) As Short
        ' Interprets the update script named by Fichier. On reaching the end of the script it
        ' returns 1. Every jump to Exitfunction logs s and calls MauvaisePioche, which terminates
        ' the program, so those paths never return to the caller.
        Dim distr As String
        Dim pathdes As String
        Dim pathori As String
        Dim s As String
        Dim Dat_dep As tDateInfo
        Dim Dat_arr As tDateInfo
        Dim Dat_lim As Date
        Dim i As Integer
        Dim motif As Boolean
        Dim existesysteme As Boolean
        Dim ModeTeltarex As Boolean
        Dim ligne As String
        Dim mode As Integer
        Dim VerInfoArr As tVersionInfo
        Dim repertoire As String
        Dim pMode As Short
        Dim dinst As tInstruction
        Dim ret As Short
        Dim idProcessus As Integer
        Dim err_ing As Integer
        ' 255-char fixed buffer shared by the INI reads in COMPAREBASE and ORGADEST. Left with the
        ' returned length extracts the value.
        Dim Buffer As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(255)
        Dim longueur As Integer
        Dim fichierini As String
        Dim baza As String
        Dim bouton As Integer
        Dim DBorg As DAO.Database
        ' Errors are ignored until the per-line handler is installed inside the loop.
        On Error Resume Next

        ' A missing script goes straight to Exitfunction, which ends the program.
        If Dir$(Fichier) = "" Then
            s = "Le fichier de mise à jour '" & Fichier & "' n'a pas été trouvé."
            GoTo Exitfunction
        End If

        ' Progress numerator shown next to gNbFichiers in the labels. It is incremented once for
        ' each line that contains a '*', whatever its keyword.
        gNbFichiersCopies = 0

        ' File number 1 is fixed. CompterLignes uses the same number, so the two must never have
        ' the file open at the same time.
        FileOpen(1, Fichier, OpenMode.Input)
        If Not (EOF(1)) Then
            Do
                ligne = LineInput(1)
                ' i is the 1-based physical line number quoted in every error message. It counts
                ' comment and blank lines too.
                i = i + 1
                ' The handler is re-armed for each line. An error anywhere in the keyword code
                ' jumps to Erreurligne, which reports the line and resumes at Lignesuivante.
                On Error GoTo Erreurligne

                ' Skips blank lines and lines whose first character is ' ; * " or /. The marker
                ' test uses the untrimmed line, so a marker preceded by spaces does not count as a
                ' comment.
                If Len(Trim(ligne)) <> 0 And Left(ligne, 1) <> "'" And Left(ligne, 1) <> ";" And Left(ligne, 1) <> "*" And Left(ligne, 1) <> """" And Left(ligne, 1) <> "/" Then
                    ' The keyword is everything before the first '*' and distr is everything after
                    ' it. For example, "TOUJOURS*a.dll*src*dst" gives keyword TOUJOURS and distr
                    ' "a.dll*src*dst".
                    pMode = InStr(ligne, "*")
                    If pMode > 0 Then
                        gNbFichiersCopies = gNbFichiersCopies + 1
                        distr = Right(ligne, Len(ligne) - pMode)
                        ' Matching is case-insensitive through both UCase and Option Compare Text.
                        Select Case UCase(Left(ligne, pMode - 1))
                            Case "CONFIRMER"
                                ' Sets the global that makes CopierFichier ask before overwriting.
                                ' Any nonzero Val turns it on; "0" or non-numeric text turns it
                                ' off.
                                gConfirmerCopie = (Val(distr) <> 0)
                            ' First decides ModeTeltarex. It stays False when fisisv32.ini already
                            ' names a sesamini file. Otherwise it becomes True when the
                            ' SRT/repertoiretable value, read from the virtual-store sesam.ini
                            ' first and then from the Getpathini copy, contains the fixed product
                            ' name. In that mode sesam.ini is copied into argDestinationDir and
                            ' fisisv32.ini is pointed at the copy, so the write below lands in the
                            ' copy.
                            Case "MODIFIERSESAM"
                                dinst = DecomposerInstruction(distr)
                                dinst.ori = Chemin(dinst.ori)
                                fcMain.Label1.Text = "Détermination du mode Teltarex"
                                ' ligne doubles as the receive buffer and is reset to 255 spaces
                                ' before each read, so the lookups do not see each other's
                                ' leftovers.
                                ligne = Space(255)
                                mode = GetPrivateProfileString("Options", "sesamini", "", ligne, 255, Getpathini("fisisv32.ini", GetWindowsDir()))
                                If mode > 0 Then
                                    ModeTeltarex = False
                                Else
                                    ligne = Space(255)
                                    mode = GetPrivateProfileString("SRT", "repertoiretable", "", ligne, 255, GetlocaliniDir() + "sesam.ini")
                                    If mode > 0 Then
                                        If InStr(UCase(Mid(ligne, 1, mode)), "TELTAREX") Then
                                            ModeTeltarex = True
                                            Log("Mode teltarex=true")
                                        End If
                                    Else
                                        ligne = Space(255)
                                        mode = GetPrivateProfileString("SRT", "repertoiretable", "", ligne, 255, Getpathini("sesam.ini", GetWindowsDir()))
                                        If mode > 0 Then
                                            If InStr(UCase(Mid(ligne, 1, mode)), "TELTAREX") Then
                                                ModeTeltarex = True
                                                Log("Mode teltarex=true")
                                            End If
                                        End If
                                    End If

                                End If
                                If ModeTeltarex Then
                                    FileCopy(Getpathini("sesam.ini", GetWindowsDir()), argDestinationDir & "\sesam.ini")
                                    mode = WritePrivateProfileString("Options", "sesamini", argDestinationDir & "\sesam.ini", Getpathini("fisisv32.ini", GetWindowsDir()))
                                End If

                                fcMain.Label1.Text = "Modification de sesam.ini"
                                repertoire = ""
                                ' ligne still has its 255-char length from the earlier reads. Only
                                ' the first mode characters, which are the returned value, are
                                ' taken.
                                mode = GetPrivateProfileString("Options", "sesamini", "", ligne, 255, Getpathini("fisisv32.ini", GetWindowsDir()))
                                ' The sesamini key in fisisv32.ini, if set, names the exact target
                                ' file. This includes the copy written just above in ModeTeltarex.
                                If mode > 0 Then
                                    repertoire = Mid(ligne, 1, mode)
                                Else
                                    repertoire = Getpathini("sesam.ini", GetWindowsDir())
                                End If
                                mode = WritePrivateProfileString(dinst.des, dinst.fic, dinst.ori + Chr(0), repertoire)
                                If mode = 0 Then
                                    ' The first failure in the run shows a dialog. Every failure
                                    ' is logged.
                                    If Not sesamdejasignale Then
                                        sesamdejasignale = True
                                        MsgBox("Modification de " & repertoire & " : erreur " & Trim$(Str$(Err.LastDllError)))
                                    End If
                                    Log("Modification de " & repertoire & " : erreur " & Trim$(Str$(Err.LastDllError)))
                                Else
                                    Log("Modification de " & repertoire & " : " & dinst.fic & " = " & dinst.ori & Chr(0) & " dans " & dinst.des)
                                End If
                            ' Both delegate to modifierIni, so the same key*value*section layout
                            ' applies, each with its own INI name.
                            Case "MODIFIERSV32"
                                modifierIni("fisisv32.ini", distr)
                            ' Writes into the fixed INI name under argDestinationDir, not through
                            ' Getpathini. The result in mode is not checked.
                            Case "MODIFIERALTINI"
                                fcMain.Label1.Text = "Modification de " & argDestinationDir & "\teltarex.ini"
                                dinst = DecomposerInstruction(distr)
                                dinst.ori = Chemin(dinst.ori)
                                mode = WritePrivateProfileString(dinst.des, dinst.fic, dinst.ori, argDestinationDir & "\teltarex.ini")
                            Case "MODIFIERTCINI"
                                modifierIni("tcsoin.ini", distr)
                            ' Layout fic*folder. The folder gets a trailing backslash so the
                            ' concatenation forms a valid path. KillFile logs its own errors and
                            ' never raises.
                            Case "EFFACERFICHIER"
                                dinst = DecomposerInstruction(distr)
                                dinst.ori = Chemin(dinst.ori)
                                If Right(dinst.ori, 1) <> "\" Then
                                    dinst.ori = dinst.ori + "\"
                                End If

                                If Dir$(dinst.ori + dinst.fic) <> "" Then
                                    KillFile(dinst.ori + dinst.fic)
                                    Log("Suppression de : " + dinst.fic + " dans " + dinst.ori)
                                Else
                                    Log("Suppression non necessaire de : " + dinst.fic + " dans " + dinst.ori)
                                End If
                            Case "SUPPRIMERDUPATH"
                                Log("SUPPRIMERDUPATH non implemente")

                            ' Appends the folder in ori to the machine-wide Path value under the
                            ' given registry key, unless it is already present. Both registry
                            ' calls take the root value -2147483646.
                            Case "AJOUTERAUPATH"
                                dinst = DecomposerInstruction(distr)
                                dinst.ori = Chemin(dinst.ori)

                                If Right(dinst.ori, 1) <> "\" Then
                                    dinst.ori = dinst.ori + "\"
                                End If

                                Dim Regroot As Integer
                                Dim Regkey As String
                                Dim RegValueName As String
                                Dim pathavant As String
                                Regroot = -2147483646
                                Regkey = "SYSTEM\CurrentControlSet\Control\Session Manager\Environment"
                                RegValueName = "Path"

                                pathavant = GetKeyValue(Regroot, Regkey, RegValueName)
                                ' Both sides are wrapped in ';' so only whole entries match.
                                ' Because ori always ends in '\' here, an existing entry "C:\B"
                                ' does not match ";C:\B\;" and the folder is appended again with
                                ' the backslash.
                                If InStr(1, ";" & pathavant & ";", ";" & dinst.ori & ";", CompareMethod.Text) <> 0 Then
                                    RegValueName = dinst.ori + " déjà dans le PATH"
                                    Log(RegValueName)
                                Else
                                    ' The variable roles swap here: RegValueName now holds the key
                                    ' path and Regkey holds the value name. The arguments to
                                    ' UpdateKey still follow root, key, value name, value.
                                    pathavant = pathavant + ";" + dinst.ori
                                    Regroot = -2147483646
                                    RegValueName = "SYSTEM\CurrentControlSet\Control\Session Manager\Environment"
                                    Regkey = "Path"
                                    If UpdateKey(Regroot, RegValueName, Regkey, pathavant) Then
                                        Regkey = "AJOUT AU PATH de : " + dinst.ori
                                        Log(Regkey)
                                    End If

                                End If

                            ' fic is compared, ignoring case, with Process.ProcessName, which has
                            ' no ".exe" suffix. The other two fields are passed along as given.
                            Case "TERMINER"
                                dinst = DecomposerInstruction(distr)
                                KillProcess(Trim(dinst.fic), Trim(dinst.ori), Trim(dinst.des))
                            ' Launches des, then the origin folder plus fic, then plus, as a
                            ' single command line, without waiting. A returned id of 0 is treated
                            ' as a launch failure and ends the install.
                            Case "EXECUTER"
                                dinst = DecomposerInstruction(distr)
                                dinst.des = Chemin(dinst.des)
                                repertoire = dinst.des
                                If Len(dinst.ori) > 0 Then
                                    repertoire = repertoire & " " & Chemin(dinst.ori)
                                    If Right(repertoire, 1) <> "\" Then repertoire = repertoire & "\"
                                End If
                                repertoire = repertoire & dinst.fic
                                If Len(dinst.plus) Then
                                    repertoire = repertoire & " " & Chemin(dinst.plus)
                                End If
                                fcMain.Label1.Text = "Execution de : " & repertoire
                                Wait(1)

                                ' Shell throws when the program cannot be found. That error goes
                                ' to Erreurligne and the line is skipped, rather than reaching the
                                ' id-equals-0 branch.
                                idProcessus = Shell(repertoire, AppWinStyle.NormalFocus, False, -1)
                                If idProcessus = 0 Then
                                    s = "ERREUR : Impossible d'exécuter l'instruction" & Chr(13) & repertoire
                                    MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                    s = "ERREUR : Impossible d'exécuter l'instruction " & repertoire
                                    GoTo Exitfunction
                                End If

                                Log("Execution de : " & repertoire)
                            ' Same as EXECUTER, except the command is trimmed before the backslash
                            ' test and the script pauses five seconds after launching.
                            Case "EXECUTERVI"
                                dinst = DecomposerInstruction(distr)
                                dinst.des = Chemin(dinst.des)
                                repertoire = dinst.des
                                If Len(dinst.ori) > 0 Then
                                    repertoire = repertoire & " " & Chemin(dinst.ori)
                                    repertoire = Trim(repertoire)
                                    If Right(repertoire, 1) <> "\" Then repertoire = repertoire & "\"
                                End If
                                repertoire = repertoire & dinst.fic
                                If Len(dinst.plus) Then
                                    repertoire = repertoire & " " & Chemin(dinst.plus)
                                End If
                                fcMain.Label1.Text = "Execution de : " & repertoire & " en mode asynchrone"
                                Wait(1)

                                idProcessus = Shell(repertoire, AppWinStyle.NormalFocus, False, -1)
                                If idProcessus = 0 Then
                                    s = "ERREUR : Impossible d'exécuter l'instruction" & Chr(13) & repertoire
                                    MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                    s = "ERREUR : Impossible d'exécuter l'instruction " & repertoire
                                    GoTo Exitfunction
                                End If

                                Log("Execution de : " & repertoire)
                                Wait(5)
                            ' executerSyn blocks until the program exits. Only its Abort result
                            ' (-1) stops the install; anything else continues after a five-second
                            ' pause.
                            Case "EXECUTERSYN"
                                err_ing = executerSyn(distr)
                                If err_ing = -1 Then
                                    GoTo Exitfunction
                                Else
                                    Wait(5)
                                End If
                            ' Runs only on a 32-bit operating system and is silently skipped
                            ' otherwise. EXECUTERSYN64 below is the mirror case.
                            Case "EXECUTERSYN32"
                                If Not (Environment.Is64BitOperatingSystem) Then
                                    err_ing = executerSyn(distr)
                                    If err_ing = -1 Then
                                        GoTo Exitfunction
                                    Else
                                        Wait(5)
                                    End If
                                End If
                            Case "EXECUTERSYN64"
                                If Environment.Is64BitOperatingSystem Then
                                    err_ing = executerSyn(distr)
                                    If err_ing = -1 Then
                                        GoTo Exitfunction
                                    Else
                                        Wait(5)
                                    End If
                                End If
                            ' Background launch with a hidden window. plus is appended without
                            ' passing through Chemin, and the returned id is never checked.
                            Case "EXECUTERTF"
                                dinst = DecomposerInstruction(distr)
                                dinst.des = Chemin(dinst.des)
                                repertoire = dinst.des
                                If Len(dinst.ori) > 0 Then
                                    repertoire = repertoire & " " & Chemin(dinst.ori)
                                    If Right(repertoire, 1) <> "\" Then repertoire = repertoire & "\"
                                End If
                                repertoire = repertoire & dinst.fic
                                If Len(dinst.plus) Then
                                    repertoire = repertoire + " " + dinst.plus
                                End If

                                idProcessus = Shell(repertoire, AppWinStyle.Hide, False, -1)

                                Log("Execution en tache de fond de : " & repertoire)
                                Wait(2)


                            ' fic is the account and ori the folder for donnerdroits. Its return
                            ' value is not inspected.
                            Case "DONNERDROITS"
                                dinst = DecomposerInstruction(distr)
                                dinst.ori = Chemin(dinst.ori)
                                ret = donnerdroits(dinst)
                            ' Unconditional copy. TOUJOURSSC passes True so copy errors are logged
                            ' and ignored instead of prompting.
                            Case "TOUJOURS"
                                dinst = DecomposerInstruction(distr)
                                ret = CopierFichier(dinst)
                            Case "TOUJOURSSC"
                                dinst = DecomposerInstruction(distr)
                                ret = CopierFichier(dinst, True)
                            ' plus holds a limit date parsed by CDate under the current culture.
                            ' The copy happens when the destination is missing, when the source is
                            ' missing, or when the destination was modified before that date. A
                            ' missing source reaches CopierFichier, where the failed copy goes
                            ' through its error handling.
                            Case "DATEINFERIEURE"
                                dinst = DecomposerInstruction(distr)
                                pathori = Chemin(dinst.ori)
                                If Right(pathori, 1) <> "\" Then pathori = pathori & "\"
                                pathori = pathori & dinst.fic

                                pathdes = Chemin(dinst.des)
                                If Right(pathdes, 1) <> "\" Then pathdes = pathdes & "\"
                                pathdes = pathdes & dinst.fic
                                Dat_lim = CDate(dinst.plus)

                                If Dir$(pathdes) = "" Then
                                    ret = CopierFichier(dinst)
                                Else
                                    If Dir(pathori) = "" Or Versions.DateInfo(pathdes).ModifiedTime < Dat_lim Then
                                        ' destination le fichier n'est pas present on le copie
                                        ' l'original n'existe pas on copie quand meme
                                        ret = CopierFichier(dinst)
                                    Else
                                        ' le fichier ne sera copie que si date est plus 
                                        ' recente que la celle qui est mise dans instruction
                                        Log("Fichier " & pathdes & " non modifié (Date=" & Versions.DateInfo(pathdes).ModifiedTime & ")")
                                        fcMain.Label1.Text = "Fichier " & pathdes & " vérifié (" & gNbFichiersCopies & "/" & gNbFichiers & ")"
                                        System.Windows.Forms.Application.DoEvents()
                                    End If
                                End If
                            ' Same decision as DATEINFERIEURE, but plus is a version string. The
                            ' copy happens when the destination's version compares as "<" against
                            ' it.
                            Case "VERSIONINFERIEURE"
                                dinst = DecomposerInstruction(distr)
                                pathori = Chemin(dinst.ori)
                                If Right(pathori, 1) <> "\" Then pathori = pathori & "\"
                                pathori = pathori & dinst.fic

                                pathdes = Chemin(dinst.des)
                                If Right(pathdes, 1) <> "\" Then pathdes = pathdes & "\"
                                pathdes = pathdes & dinst.fic

                                VerInfoArr = StringToVersion(dinst.plus)

                                If Dir$(pathdes) = "" Then
                                    ret = CopierFichier(dinst)
                                Else
                                    If Dir$(pathori) = "" Or ComparerVersions(VersionInfo(pathdes), VerInfoArr) = "<" Then

                                        ret = CopierFichier(dinst)
                                    Else
                                        ' on copie pas si la version est infod'rieure
                                        '  à elle mise dans l'instruc
                                        Log("Fichier " & pathdes & " non modifié (Version=" & VersionToString(VersionInfo(pathdes)) & ")")
                                        fcMain.Label1.Text = "Fichier " & pathdes & "vérifié (" & gNbFichiersCopies & "/" & gNbFichiers & ")"
                                    End If
                                End If
                            ' Copies only files absent at the destination. NonExiste returns False
                            ' only when a source file is missing, and that ends the install.
                            Case "NONEXISTE"
                                dinst = DecomposerInstruction(distr)
                                If Not NonExiste(dinst) Then
                                    ' Attente de confirmation
                                    GoTo Exitfunction
                                End If
                            ' Copies only when the source exists. A missing source is logged and
                            ' the line counts as checked.
                            Case "EXISTE"
                                dinst = DecomposerInstruction(distr)
                                pathori = Chemin(dinst.ori)
                                If Right(pathori, 1) <> "\" Then pathori = pathori & "\"
                                pathori = pathori & dinst.fic
                                pathdes = Chemin(dinst.des)
                                If Right(pathdes, 1) <> "\" Then pathdes = pathdes & "\"
                                pathdes = pathdes & dinst.fic

                                If Dir$(pathori) = "" Then
                                    Log("Fichier " & pathdes & " non copié (n'existe pas)")
                                    fcMain.Label1.Text = "Fichier " & pathori & "vérifié (" & gNbFichiersCopies & "/" & gNbFichiers & ")"
                                Else
                                    ret = CopierFichier(dinst)
                                End If
                            ' des must be %SYSTEM or %WINDOWS. When the file exists in both
                            ' folders, the older copy is deleted, and on a tie the copy outside
                            ' des is deleted. When it exists in only one, that one is kept; with
                            ' none, the system folder is the target. The source is then copied
                            ' only if it is strictly newer than the kept copy, and a missing
                            ' source ends the install.
                            Case "FAIREAUMIEUX"
                                dinst = DecomposerInstruction(distr)
                                If UCase(dinst.des) <> "%SYSTEM" And UCase(dinst.des) <> "%WINDOWS" Then
                                    s = "ERREUR : instruction FAIREAUMIEUX incorrecte. Impossible de continuer l'installation."
                                    MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                    GoTo Exitfunction
                                End If

                                pathori = Chemin(dinst.ori)
                                If Right(pathori, 1) <> "\" Then pathori = pathori & "\"
                                pathori = pathori & dinst.fic
                                ' motif records that the file exists in the Windows folder and
                                ' existesysteme that it exists in the system folder. Together they
                                ' select one of the branches below.
                                motif = False
                                If Dir$(Chemin("%windows\" + dinst.fic)) <> "" Then
                                    Dat_dep = DateInfo(Chemin("%windows\" + dinst.fic))
                                    motif = True
                                End If
                                existesysteme = False
                                If Dir$(Chemin("%system\" + dinst.fic)) <> "" Then
                                    Dat_arr = DateInfo(Chemin("%system\" + dinst.fic))
                                    existesysteme = True
                                End If

                                ' Deux versions : comparer dates et supprimer la plus ancienne.

                                If motif And existesysteme Then
                                    ' Example: if the Windows copy is newer than the system copy,
                                    ' the system copy is deleted and the Windows folder becomes
                                    ' the comparison target and copy destination.
                                    If Dat_dep.ModifiedTime > Dat_arr.ModifiedTime Then
                                        ret = SupprimerFichier(Chemin("%system\" + dinst.fic))
                                        pathdes = Chemin("%windows\" + dinst.fic)
                                        dinst.des = Chemin("%windows")
                                    ElseIf Dat_arr.ModifiedTime > Dat_dep.ModifiedTime Then
                                        ret = SupprimerFichier(Chemin("%windows\" + dinst.fic))
                                        pathdes = Chemin("%system\" + dinst.fic)
                                        dinst.des = Chemin("%system")
                                    Else
                                        ' Equal dates: the folder named by the instruction's des
                                        ' keeps its copy and the other copy is deleted.
                                        If UCase(dinst.des) = "%SYSTEM" Then
                                            ret = SupprimerFichier(Chemin("%windows\" + dinst.fic))
                                            pathdes = Chemin("%system\" + dinst.fic)
                                            dinst.des = Chemin("%system")
                                        Else
                                            ret = SupprimerFichier(Chemin("%system\" + dinst.fic))
                                            pathdes = Chemin("%windows\" + dinst.fic)
                                            dinst.des = Chemin("%windows")
                                        End If
                                    End If
                                    ' Que ce soit teltarex ou windows
                                    If Dir$(pathori) = "" Then
                                        s = "ERREUR : Fichier " & pathori & " introuvable. Impossible de continuer l'installation"
                                        MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                        GoTo Exitfunction
                                    End If
                                    ' Strictly newer is required, so a source with the same
                                    ' timestamp as the kept copy is not copied.
                                    If Versions.DateInfo(pathori).ModifiedTime > Versions.DateInfo(pathdes).ModifiedTime Then
                                        ret = CopierFichier(dinst)
                                    Else
                                        Log("Fichier " & pathdes & " non modifié (Version=" & VersionToString(VersionInfo(pathdes)) & ", Date=" & Versions.DateInfo(pathdes).ModifiedTime & ")")
                                        fcMain.Label1.Text = "Fichier " & pathdes & "vérifié (" & gNbFichiersCopies & "/" & gNbFichiers & ")"
                                    End If

                                Else
                                    ' Only one or neither copy exists. The Windows folder is used
                                    ' only when it has the file; otherwise the system folder is
                                    ' the target.
                                    If motif Then
                                        'Comportement classique
                                        'permet de gérer les instructions classique qui sont aussi dans MODE_TELTAREX
                                        pathdes = Chemin("%windows\" + dinst.fic)
                                        dinst.des = Chemin("%windows")
                                    Else
                                        pathdes = Chemin("%system\" + dinst.fic)
                                        dinst.des = Chemin("%system")
                                    End If
                                    If Dir$(pathori) = "" Then
                                        s = "ERREUR : Fichier " & pathori & " introuvable. Impossible de continuer l'installation"
                                        MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                        GoTo Exitfunction
                                    End If
                                    If Versions.DateInfo(pathori).ModifiedTime > Versions.DateInfo(pathdes).ModifiedTime Then
                                        ret = CopierFichier(dinst)
                                    Else
                                        Log("Fichier " & pathdes & " non modifié (Version=" & VersionToString(VersionInfo(pathdes)) & ", Date=" & Versions.DateInfo(pathdes).ModifiedTime & ")")
                                        fcMain.Label1.Text = "Fichier " & pathdes & "vérifié (" & gNbFichiersCopies & "/" & gNbFichiers & ")"
                                    End If
                                End If

                            Case "VERSIONDATE"
                                dinst = DecomposerInstruction(distr)
                                pathori = Chemin(dinst.ori)

                                If Right(pathori, 1) <> "\" Then pathori = pathori & "\"
                                pathori = pathori & dinst.fic

                                pathdes = Chemin(dinst.des)
                                If Right(pathdes, 1) <> "\" Then pathdes = pathdes & "\"
                                pathdes = pathdes & dinst.fic

                                If (Dir$(pathori) = "") Or (VersionToString(VersionInfo(pathdes)) = "0.0.0.0") Then
                                    If ((Dir$(pathori) = "") Or (Versions.DateInfo(pathori).ModifiedTime > Versions.DateInfo(pathdes).ModifiedTime)) Then
                                        ret = CopierFichier(dinst)
                                    Else
                                        Log("Fichier " & pathdes & " non modifié (Version=" & VersionToString(VersionInfo(pathdes)) & ", Date=" & Versions.DateInfo(pathdes).ModifiedTime & ")")
                                        fcMain.Label1.Text = "Fichier " & pathdes & "vérifié (" & gNbFichiersCopies & "/" & gNbFichiers & ")"
                                    End If
                                Else
                                    If ComparerVersions(VersionInfo(pathori), VersionInfo(pathdes)) = ">" Then
                                        ret = CopierFichier(dinst)
                                    Else
                                        Log("Fichier " & pathdes & " non modifié (Version=" & VersionToString(VersionInfo(pathdes)) & ", Date=" & Versions.DateInfo(pathdes).ModifiedTime & ")")
                                        fcMain.Label1.Text = "Fichier " & pathdes & "vérifié (" & gNbFichiersCopies & "/" & gNbFichiers & ")"
                                    End If
                                End If


                            ' Copies when the source is missing or its version is strictly
                            ' greater. Equal versions leave the destination unchanged.
                            Case "VERSION"
                                dinst = DecomposerInstruction(distr)
                                pathori = Chemin(dinst.ori)
                                If Right(pathori, 1) <> "\" Then pathori = pathori & "\"
                                pathori = pathori & dinst.fic

                                pathdes = Chemin(dinst.des)
                                If Right(pathdes, 1) <> "\" Then pathdes = pathdes & "\"
                                pathdes = pathdes & dinst.fic

                                If (Dir$(pathori) = "") Or (ComparerVersions(VersionInfo(pathori), VersionInfo(pathdes)) = ">") Then
                                    ret = CopierFichier(dinst)
                                Else
                                    Log("Fichier " & pathdes & " non modifié (Version=" & VersionToString(VersionInfo(pathdes)) & ", Date=" & Versions.DateInfo(pathdes).ModifiedTime & ")")
                                    fcMain.Label1.Text = "Fichier " & pathdes & "vérifié (" & gNbFichiersCopies & "/" & gNbFichiers & ")"
                                End If

                            ' Copies when the source is missing or strictly newer by modification
                            ' time. The version is only reported in the log.
                            Case "DATE"
                                dinst = DecomposerInstruction(distr)
                                pathori = Chemin(dinst.ori)
                                If Right(pathori, 1) <> "\" Then pathori = pathori & "\"
                                pathori = pathori & dinst.fic

                                pathdes = Chemin(dinst.des)
                                If Right(pathdes, 1) <> "\" Then pathdes = pathdes & "\"
                                pathdes = pathdes & dinst.fic

                                If (Dir$(pathori) = "") Or ((Versions.DateInfo(pathori).ModifiedTime > Versions.DateInfo(pathdes).ModifiedTime)) Then
                                    ret = CopierFichier(dinst)
                                Else
                                    Log("Fichier " & pathdes & " non modifié (Version=" & VersionToString(VersionInfo(pathdes)) & ", Date=" & Versions.DateInfo(pathdes).ModifiedTime & ")")
                                    fcMain.Label1.Text = "Fichier " & pathdes & "vérifié (" & gNbFichiersCopies & "/" & gNbFichiers & ")"
                                End If
                            ' Two forms. When fic is non-empty, it is the target database path and
                            ' ori is the reference passed to compare_bd. When fic is empty, the
                            ' target is found in two steps: FISImaj.ini [arguments] fichierini
                            ' names the application's INI, and that INI's [des] section, key plus,
                            ' names the database. Each missing piece ends the install.
                            Case "COMPAREBASE"
                                dinst = DecomposerInstruction(distr)
                                dinst.fic = Chemin(dinst.fic)
                                dinst.fic = Trim(dinst.fic)
                                dinst.ori = Chemin(dinst.ori)
                                dinst.ori = Trim(dinst.ori)
                                dinst.des = Trim(dinst.des)
                                dinst.plus = Trim(dinst.plus)
                                If Len(dinst.fic) > 0 Then
                                    If Dir$(dinst.fic) = "" Then
                                        s = "ERREUR : fichier " & dinst.fic & " introuvable. Impossible de continuer l'installation."
                                        MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                        GoTo Exitfunction
                                    End If
                                    If Dir$(dinst.ori) = "" Then
                                        s = "ERREUR : fichier " & dinst.ori & " introuvable. Impossible de continuer l'installation."
                                        MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                        GoTo Exitfunction
                                    End If
                                    maj_mdb.compare_bd(dinst.ori, dinst.fic, majmdb, majmdb.Text2, majmdb.Gauge1, majmdb.Text1, False)
                                Else
                                    ' FISImaj.ini is given without a folder.
                                    ' GetPrivateProfileString then looks for it in the Windows
                                    ' directory.
                                    longueur = GetPrivateProfileString("arguments", "fichierini", "", Buffer.Value, 255, "FISImaj.ini")
                                    fichierini = Left(Buffer.Value, longueur)
                                    If Len(fichierini) = 0 Then
                                        s = "ERREUR : Impossible de trouver le fichier INI de l'application dans FISImaj.ini. Impossible de continuer l'installation."
                                        MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                        GoTo Exitfunction
                                    End If
                                    longueur = GetPrivateProfileString(dinst.des, dinst.plus, "", Buffer.Value, 255, fichierini)
                                    baza = Left(Buffer.Value, longueur)
                                    If Len(baza) = 0 Then
                                        s = "ERREUR : Impossible de déterminer la base de données de l'application. Impossible de continuer l'installation."
                                        MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                        GoTo Exitfunction
                                    End If
                                    If Dir$(baza) = "" Then
                                        s = "ERREUR : fichier " & baza & " introuvable. Impossible de continuer l'installation."
                                        MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                        GoTo Exitfunction
                                    End If

                                    If Dir$(dinst.ori) = "" Then
                                        s = "ERREUR : fichier " & dinst.ori & " introuvable. Impossible de continuer l'installation."
                                        MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                        GoTo Exitfunction
                                    End If
                                    maj_mdb.compare_bd(dinst.ori, baza, majmdb, majmdb.Text2, majmdb.Gauge1, majmdb.Text1, False)
                                End If
                            ' fic is the text and ori an optional numeric style. Val of ori is
                            ' passed as the MsgBoxStyle value; 0 or non-numeric text falls back to
                            ' Information. An empty fic shows nothing.
                            Case "MESSAGE"
                                dinst = DecomposerInstruction(distr)
                                If Len(dinst.fic) > 0 Then
                                    bouton = Val(dinst.ori)
                                    If bouton = 0 Then
                                        MsgBox(dinst.fic, MsgBoxStyle.Information, "DradaVio")
                                    Else
                                        MsgBox(dinst.fic, bouton, "DradaVio")
                                    End If
                                End If
                            ' The target is the des folder plus fic. The .lnk on the desktop is
                            ' named after ori, or after des when ori is empty.
                            Case "CREERRACCOURCIBUREAU"
                                dinst = DecomposerInstruction(distr)
                                If Len(dinst.fic) > 0 Then
                                    pathdes = Chemin(dinst.des)
                                    If Right(pathdes, 1) <> "\" Then pathdes = pathdes & "\"
                                    pathdes = pathdes & dinst.fic
                                    pathori = dinst.ori
                                    creerraccourcidansdossier(My.Computer.FileSystem.SpecialDirectories.Desktop + "\" & IIf(pathori = "", dinst.des, pathori) & ".lnk", pathdes)
                                End If
                            ' Deletes the .lnk named by the same rule as CREERRACCOURCIBUREAU.
                            ' File.Delete does nothing when the file is absent.
                            Case "SUPPRIMERRACCOURCIBUREAU"
                                dinst = DecomposerInstruction(distr)
                                If Len(dinst.fic) > 0 Then
                                    pathdes = Chemin(dinst.des)
                                    If Right(pathdes, 1) <> "\" Then pathdes = pathdes & "\"
                                    pathdes = pathdes & dinst.fic
                                    pathori = dinst.ori
                                    System.IO.File.Delete(My.Computer.FileSystem.SpecialDirectories.Desktop + "\" & IIf(pathori = "", dinst.des, pathori) & ".lnk")
                                End If
                            ' Puts the shortcut in the user's Startup folder under the Start Menu.
                            ' With no name in ori, it uses the target's file name without its
                            ' extension.
                            Case "CREERRACCOURCIDEMARRAGE"
                                dinst = DecomposerInstruction(distr)
                                If Len(dinst.fic) > 0 Then
                                    pathdes = Chemin(dinst.des)
                                    If Right(pathdes, 1) <> "\" Then pathdes = pathdes & "\"
                                    pathdes = pathdes & dinst.fic
                                    pathori = dinst.ori
                                    creerraccourcidansdossier(Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) + "\Programs\Startup\" & IIf(pathori = "", Path.GetFileNameWithoutExtension(pathdes), pathori) & ".lnk", pathdes)
                                End If
                            ' The Start Menu subfolder is plus, or by default the last segment of
                            ' the resolved des. For example, des resolving to "C:\Prog\App" gives
                            ' "App". An existing shortcut of the same name is deleted before the
                            ' new one is created.
                            Case "CREERRACCOURCIDOSSIER"
                                dinst = DecomposerInstruction(distr)
                                If Len(dinst.fic) > 0 Then
                                    Dim dossier As String
                                    pathdes = Chemin(dinst.des)
                                    If Right(pathdes, 1) <> "\" Then pathdes = pathdes & "\"
                                    pathdes = pathdes & dinst.fic
                                    pathori = dinst.ori
                                    dossier = ""
                                    dossier = IIf(dinst.plus = "", Mid(Chemin(dinst.des), InStrRev(Chemin(dinst.des), "\", , CompareMethod.Text) + 1, Len(Chemin(dinst.des)) - InStrRev(Chemin(dinst.des), "\", , CompareMethod.Text)), dinst.plus)

                                    If Not (Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) + "\Programs\" + dossier)) Then
                                        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) + "\Programs\" + dossier)
                                    End If
                                    If (System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) + "\Programs\" + dossier + "\" & IIf(pathori = "", Path.GetFileNameWithoutExtension(pathdes), pathori) & ".lnk")) Then
                                        System.IO.File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) + "\Programs\" + dossier + "\" & IIf(pathori = "", Path.GetFileNameWithoutExtension(pathdes), pathori) & ".lnk")
                                    End If


                                    creerraccourcidansdossier(Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) + "\Programs\" + dossier + "\" & IIf(pathori = "", Path.GetFileNameWithoutExtension(pathdes), pathori) & ".lnk", pathdes)
                                End If
                            Case "ATTENDRE"
                                dinst = DecomposerInstruction(distr)
                                Dim nSecondes As Int16
                                ' The whole argument after the keyword is the number of seconds.
                                ' For example, "ATTENDRE*10" waits 10 seconds, and non-numeric
                                ' text waits 5.
                                If IsNumeric(distr) Then
                                    nSecondes = Val(distr)
                                Else
                                    nSecondes = 5
                                End If
                                fcMain.Label1.Text = "Attente de " + Trim(Str(nSecondes)) + " secondes"
                                s = "Attente de " + Trim(Str(nSecondes)) + " secondes"
                                Log(s)
                                Wait(nSecondes)
                            ' Polls once per second for up to 100 rounds while any process name
                            ' contains distr, ignoring case. For example, "setup" also matches
                            ' "setup64". The wait ends early as soon as no name matches, and after
                            ' the 100th round a timeout is logged.
                            Case "ATTENDREFIN"
                                dinst = DecomposerInstruction(distr)
                                Dim j As Long
                                Dim lclflg As Boolean
                                lclflg = False
                                fcMain.Label1.Text = "Attente fin du process : " + distr + " "
                                s = "Attente fin du process : " + distr + " "
                                Log(s)
                                j = 1
                                Do
                                    Wait(1)
                                    lclflg = False
                                    ' Each round scans every running process and pumps UI messages
                                    ' between entries, so the window stays responsive during a
                                    ' long wait.
                                    For Each pro As Process In Process.GetProcesses
                                        System.Windows.Forms.Application.DoEvents()
                                        If InStr(UCase(pro.ProcessName), UCase(distr)) <> 0 Then
                                            lclflg = True
                                        End If
                                    Next
                                    If lclflg = False Then Exit Do
                                    j = j + 1
                                Loop Until j > 100
                                ' j passes 100 only when the loop ran out while a match still
                                ' existed. An early Exit Do leaves j at 100 or less.
                                If j > 100 Then
                                    s = "Attente fin du process : " + distr + " timeout dépassé"
                                    Log(s)
                                End If
                                Wait(1)

                            ' Imports the source file into the application database, which is
                            ' located exactly as in the second form of COMPAREBASE. The line does
                            ' nothing when the source file is absent.
                            Case "ORGADEST"
                                dinst = DecomposerInstruction(distr)
                                pathori = Chemin(dinst.ori)
                                If Right(pathori, 1) <> "\" Then pathori = pathori & "\"
                                pathori = pathori & dinst.fic
                                If Dir$(pathori) <> "" Then
                                    longueur = GetPrivateProfileString("arguments", "fichierini", "", Buffer.Value, 255, "FISImaj.ini")
                                    fichierini = Left(Buffer.Value, longueur)
                                    If Len(fichierini) = 0 Then
                                        s = "ERREUR : Impossible de trouver le fichier INI de l'application dans FISImaj.ini. Impossible de continuer l'installation."
                                        MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                        GoTo Exitfunction
                                    End If
                                    longueur = GetPrivateProfileString(dinst.des, dinst.plus, "", Buffer.Value, 255, fichierini)
                                    baza = Left(Buffer.Value, longueur)
                                    If Len(baza) = 0 Then
                                        s = "ERREUR : Impossible de déterminer la base de données de l'application. Impossible de continuer l'installation."
                                        MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                        GoTo Exitfunction
                                    End If
                                    If Dir$(baza) = "" Then
                                        s = "ERREUR : fichier " & baza & " introuvable. Impossible de continuer l'installation."
                                        MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                                        GoTo Exitfunction
                                    End If
                                    ' The database is opened through the DAO engine instance and
                                    ' handed with the source path to ImportOrgadest.
                                    DBorg = UpgradeSupport.DAODBEngine_definst.OpenDatabase(baza)
                                    TransCAM.ImportOrgadest(DBorg, pathori)
                                End If

                            Case Else
                                ' An unknown keyword is logged and shown, then the script
                                ' continues with the next line. The line was already counted in
                                ' gNbFichiersCopies.
                                s = "Ligne " & i & " : Le fichier '" & Fichier & "' contient une instruction non valide : " & UCase(Left(ligne, pMode - 1)) & vbCrLf & "Cette ligne sera ignorée."
                                Log(s)
                                MsgBox(s, MsgBoxStyle.Information, "Installation DALNERIA")
                        End Select
                    Else
                        ' A non-comment line without any '*' is reported but not logged, and not
                        ' counted.
                        s = "Ligne " & i & " : Le fichier '" & Fichier & "' contient une instruction non valide." & vbCrLf & "Cette ligne sera ignorée."
                        MsgBox(s, MsgBoxStyle.Information, "Installation DALNERIA")
                    End If
                End If
' Reached both by normal flow and by Resume from Erreurligne. Switching back to Resume Next
' protects the EOF test and the next read.
Lignesuivante:
                On Error Resume Next
            Loop While Not (EOF(1))
        End If
        ' Normal end. The script is closed before the function returns 1.
        FileClose(1)
        traiter_fichier = 1
        Exit Function
' Resume Lignesuivante clears the error and skips the rest of the failing line. The script always
' continues with the next line.
Erreurligne:
        s = "Ligne " & i & " : Le fichier '" & Fichier & "' contient une instruction en erreur : " & ErrorToString() & " (" & Err.Number & ")" & vbCrLf & "La suite de cette ligne sera ignorée."
        Log(s)
        MsgBox(s, MsgBoxStyle.Exclamation, "Installation DALNERIA")
        Resume Lignesuivante
' Shared abort path. s holds the reason set by the branch that jumped here, and MauvaisePioche
' ends the program.
Exitfunction:
        Log(s)
        MauvaisePioche()
    End Function
    '' passe en francais
    Function NonExiste(ByVal dins As tInstruction) As Boolean
        ' Returns False only when a source file is missing; that case has already shown an error.
        ' An existing destination is left untouched and logged. Otherwise the file is copied and
        ' the result is True, whatever CopierFichier reports.
        Dim s As String
        Dim s2 As String
        Dim ret As Short

        s = ""
        s2 = ""
        ' With Option Compare Text, "TOUT" and "thumbs.db" match in any letter case. The folder
        ' mode recurses once per file and stops at the first file whose source is reported
        ' missing.
        If dins.fic = "TOUT" Then
            Dim monRepertoire As New System.IO.DirectoryInfo(Chemin(dins.ori))
            Dim mesFichiers() As System.IO.FileInfo = monRepertoire.GetFiles
            For Each fichier As System.IO.FileInfo In mesFichiers
                If fichier.Name <> "thumbs.db" Then
                    Dim ddins As tInstruction
                    ddins.ori = dins.ori
                    ddins.plus = dins.plus
                    ddins.des = dins.des

                    ddins.fic = fichier.Name
                    Dim cop As Boolean = NonExiste(ddins)
                    If Not cop Then
                        NonExiste = False
                        GoTo sortie
                    End If
                End If
            Next
            NonExiste = True
        Else
            s = Chemin(dins.ori)
            If Right(s, 1) <> "\" Then s = s & "\"
            s = s + dins.fic
            s2 = Chemin(dins.des)
            If Right(s2, 1) <> "\" Then s2 = s2 & "\"
            s2 = s2 + dins.fic
            If Dir(s) = "" Then
                s = "ERREUR : Fichier " & s & " introuvable. Impossible de continuer l'installation"
                MsgBox(s, MsgBoxStyle.Critical, "Installation DALNERIA")
                NonExiste = False
                GoTo sortie
            End If
            ' The copy result is not inspected, so a failed copy still yields True.
            If Dir$(s2) = "" Then
                ret = CopierFichier(dins)
            Else
                s = "Fichier " & s2 & " non modifié (Déjà existant)"
                Log(s)
                fcMain.Label1.Text = "Fichier " & s2 & "vérifié (" & gNbFichiersCopies & "/" & gNbFichiers & ")"
            End If
            NonExiste = True
        End If
sortie:

    End Function
    '  passe en francais
    Function DecomposerInstruction(ByRef p As String) As tInstruction
        ' Splits the instruction on its first three '*'. For example,
        ' "a.dll*C:\src*C:\dst*SUPPRIMER" gives fic a.dll, ori C:\src, des C:\dst and plus
        ' SUPPRIMER. Further stars stay inside plus. Text after the last star is kept only from
        ' the third star on: "a*b" yields just fic "a", and a string with no star leaves every
        ' field empty.
        Dim ret As tInstruction
        Dim p2 As Short
        Dim p3 As Short
        Dim p4 As Short

        ret.fic = ""
        ret.des = ""
        ret.ori = ""
        ret.plus = ""
        p2 = InStr(1, p, "*")
        If p2 > 0 Then p3 = InStr(p2 + 1, p, "*")
        If p3 > 0 Then p4 = InStr(p3 + 1, p, "*")
        If p2 > 0 Then ret.fic = Left(p, p2 - 1)
        If p2 > 0 And p3 > 0 Then ret.ori = Mid(p, p2 + 1, p3 - p2 - 1)
        If p3 > 0 And p4 > 0 Then ret.des = Mid(p, p3 + 1, p4 - p3 - 1) : ret.plus = Mid(p, p4 + 1)
        If p3 > 0 And p4 = 0 Then ret.des = Mid(p, p3 + 1)

        DecomposerInstruction = ret
    End Function
    'passe en francais
    Function SupprimerFichier(ByRef des As String) As Short
        ' Deletes one file, skipping it in test mode. On failure it asks the user, and a chosen
        ' stop ends the program. It returns 0 on success or the VB error number when the user
        ' declines to retry.
        Dim s As String
        Dim erreur_no As Short
        Dim erreur_txt As String
        Dim ret As Integer
        Dim Reponse As Short
        Dim terminer As Boolean = True

        s = "Suppression du fichier " & des
        Log(s)

        On Error GoTo Gestion_erreur

        ' terminer is reset on each pass. Only the error handler sets it to False, so the loop
        ' repeats just after a Retry-style answer.
        Do
            terminer = True


            System.Windows.Forms.Application.DoEvents()
            If bModeTest Then
                s = "MODE TEST : pas de suppression"
                Log(s)
            Else
                ' The attributes are reset to normal first, so a read-only file can be deleted.
                ret = SetFileAttributes(des, FILE_ATTRIBUTE_NORMAL)
                Kill(des)
            End If

        Loop While Not terminer

        SupprimerFichier = 0
        Exit Function

Gestion_erreur:
        erreur_no = Err.Number
        erreur_txt = ErrorToString()
        ' Error numbers 70 and 75 get specific advice text. Any other error shows the runtime's
        ' own message.
        If erreur_no = 70 Then
            erreur_txt = "Ce fichier semble en cours d'utilisation, vous devez fermez toutes les applications avant de réessayer."
        End If
        If erreur_no = 75 Then
            erreur_txt = "Ce fichier semble protégé en écriture, vous devez enlever sa protection avant de réessayer."
        End If
        s = "Erreur en suppression du fichier " & des & " : " & ErrorToString() & " (" & Err.Number & ")"
        Log(s)

        Reponse = MsgBox("Impossible de supprimer le fichier " & des & " : " & Chr(13) & erreur_txt & " (" & erreur_no & ")" & Chr(13) & Chr(13) & "Voulez-vous réessayer ?", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Critical, "Installation DALNERIA")

        ' Yes sets terminer to False and resumes after the failing statement, so the Loop test
        ' runs the delete again.
        If Reponse = MsgBoxResult.Yes Then
            terminer = False
            Resume Next
        End If

        ' Only a Yes to the second question ends the program; No returns to the retry loop. Any
        ' first answer other than Yes or No falls through to the ignore path below.
        If Reponse = MsgBoxResult.No Then
            If MsgBox("Etes-vous vraiment sûr de vouloir arrêter l'installation ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Installation DALNERIA") = MsgBoxResult.Yes Then
                s = "Installation arrêtée par l'utilisateur..."
                Log(s)
                MauvaisePioche()
            Else
                terminer = False
                Resume Next
            End If
        End If

        s = "Suppression du fichier " & des & " ignorée par l'utilisateur"
        Log(s)

        SupprimerFichier = erreur_no
    End Function
    ''' <summary>
    ''' Copies ori\fic to des\fic. For fic "TOUT", it copies every file of the source folder one by
    ''' one and returns the last nonzero error; for example, errors 70, 0 and 75 in that order
    ''' return 75. Otherwise it may ask for confirmation, creates the destination folder if needed,
    ''' and runs a ".7z.exe" source instead of copying it. It then handles the uninstall action in
    ''' plus, and returns 0 or the error number of a copy the user chose to skip.
    ''' </summary>
    Function CopierFichier(ByRef c As tInstruction, Optional ByVal sanssignalementerreur As Boolean = False) As Short
        Dim ori As String
        Dim des As String
        Dim s As String
        Dim terminer As Boolean = True
        Dim ret As Short
        Dim erreur_txt As String
        Dim erreur_no As Short
        Dim rep As String
        Dim wattr As Integer
        Dim mesFichiers() As System.IO.FileInfo
        Dim proc As Process
        If c.fic = "TOUT" Then
            CopierFichier = 0
            ori = Chemin(c.ori)
            Dim monRepertoire As New System.IO.DirectoryInfo(ori)
            mesFichiers = monRepertoire.GetFiles

            For Each fichier As System.IO.FileInfo In mesFichiers
                Dim ddins As tInstruction
                ddins.ori = c.ori
                ddins.plus = c.plus
                ddins.des = c.des

                ddins.fic = fichier.Name
                ret = CopierFichier(ddins, sanssignalementerreur)
                ' Only nonzero results overwrite the running result, so later successes do not
                ' hide an earlier failure.
                If ret <> 0 Then CopierFichier = ret
            Next
            Exit Function
        End If
        ori = Chemin(c.ori)

        If (Right$(ori, 1) <> "\") Then
            ori = ori + "\"
        End If
        ori = ori + c.fic


        des = Chemin(c.des)

        If (Right$(des, 1) <> "\") Then
            des = des + "\"
        End If
        des = des + c.fic
        s = "Copie du fichier " & des
        Log(s)

        ' Confirmation applies only when CONFIRMER enabled it, and CopieConfirmee asks only when
        ' the destination already exists. A refusal returns 0, so the caller treats it as success.
        If gConfirmerCopie Then
            If Not CopieConfirmee(ori, des) Then
                s = "Copie du fichier " & des & " non confirmée par l'utilisateur"
                Log(s)
                CopierFichier = 0
                Exit Function
            End If
        End If

        On Error GoTo Gestion_erreur

        ' Retry loop driven by the error handler, the same way as in SupprimerFichier.
        Do

            terminer = True

            fcMain.Label1.Text = "Fichier " & des & " (" & gNbFichiersCopies & "/" & gNbFichiers & ")"
            System.Windows.Forms.Application.DoEvents()
            ' In test mode nothing is written, but the uninstall-log handling after the loop still
            ' runs.
            If bModeTest Then
                s = "MODE TEST : pas de copie"
                Log(s)
            Else
                Dim com As String
                com = Chemin(c.des)

                If Right$(com, 1) <> "\" Then
                    com = com + "\"
                End If
                ' Appending "\." lets Dir$ with the Directory attribute test whether the folder
                ' itself exists.
                com = com + "."

                If Dir$(com, FileAttribute.Directory) = "" Then
                    ' Cree le repertoire
                    On Error Resume Next
                    ' Errors from MkDir are ignored. It creates only the last level, so a missing
                    ' parent shows up as a failed copy further down.
                    MkDir(Chemin(c.des))
                    On Error GoTo Gestion_erreur
                End If

                ' ".7z.exe" is exactly 7 characters, so the length test guards Right. The match
                ' ignores case under Option Compare Text.
                If des.Length > 7 Then
                    If Microsoft.VisualBasic.Right(des, 7) = ".7z.exe" Then
                        ' execute le fichier 
                        proc = New Process

                        ' Configuration du processus d'installation
                        proc.StartInfo.FileName = ori
                        proc.EnableRaisingEvents = False

                        ' Execution de la fonction de copie
                        If Not proc.Start() Then
                            rep = ""
                        End If
                    Else
                        ' Attributes are cleared before the copy so a read-only destination can be
                        ' overwritten, and again after it so the new copy does not keep read-only.
                        ' The first call fails harmlessly when the destination does not exist yet;
                        ' its result is ignored.
                        wattr = SetFileAttributes(des, FILE_ATTRIBUTE_NORMAL)
                        FileCopy(ori, des)
                        wattr = SetFileAttributes(des, FILE_ATTRIBUTE_NORMAL)
                    End If
                Else
                    wattr = SetFileAttributes(des, FILE_ATTRIBUTE_NORMAL)
                    FileCopy(ori, des)
                    wattr = SetFileAttributes(des, FILE_ATTRIBUTE_NORMAL)
                End If


            End If

        Loop While Not terminer
        ' plus names the uninstall action. SUPPRIMER appends a private-file entry for des to
        ' VBLogFile, an empty value needs nothing, and any other value is only logged.
        Select Case UCase(Trim(c.plus))
            Case "SUPPRIMER"
                If Len(Trim(VBLogFile)) > 0 Then
                    If Dir$(VBLogFile) <> "" Then
                        ' File number 99 keeps this append separate from the script that
                        ' traiter_fichier holds open as number 1.
                        FileOpen(99, VBLogFile, OpenMode.Append)
                        PrintLine(99, "ACTION: " & "PrivateFile: " & """" & des & """")
                        PrintLine(99, "(File was not found or was an older version -- new file copied)")
                        PrintLine(99, "")
                        FileClose(99)
                    Else
                        s = "Le fichier " & VBLogFile & " n'existe pas." & Chr(13) & "La copie du fichier a été effectuée et l'instruction de désinstallation a été ignorée."
                        Log(s)
                    End If
                Else
                    s = "Fichier de LOG Visual Basic invalide." & Chr(13) & "La copie du fichier a été effectuée et l'instruction de désinstallation a été ignorée."
                    Log(s)
                End If
            Case ""
                ' Pas d'instruction de de'sinstallation : rien a` faire
            Case Else
                s = "Instruction de désinstallation non reconnue pour le fichier " & des & "." & Chr(13) & "La copie du fichier a été effectuée et l'instruction a été ignorée."
                Log(s)
        End Select

        CopierFichier = 0
        Exit Function

Gestion_erreur:
        erreur_no = Err.Number
        erreur_txt = ErrorToString()
        ' In silent mode, every copy error is logged and reported as success (0), with no prompt.
        If sanssignalementerreur Then
            s = "Erreur en copie du fichier " & ori & " vers le fichier " & des & " : " & erreur_txt & " (" & erreur_no & ")" & "  ignorée par l'utilisateur"""
            Log(s)
            CopierFichier = 0
        Else
            ' Error 76 on this one specific file name is logged and reported as success.
            If erreur_no = 76 Then
                If UCase(c.fic) = "DRADAVIO.TXT" Then
                    s = "Erreur 76 copie fichier ignorée pour dradavio.txt"
                    Log(s)
                    CopierFichier = 0
                    Exit Function
                End If
            End If

            If erreur_no = 70 Then
                erreur_txt = "Le fichier de destination semble en cours d'utilisation, vous devez fermez toutes les applications avant de réessayer."
            End If
            If erreur_no = 75 Then
                erreur_txt = "Le fichier de destination semble protégé en écriture, vous devez enlever sa protection avant de réessayer."
            End If
            s = "Erreur en copie du fichier " & ori & " vers le fichier " & des & " : " & ErrorToString() & " (" & Err.Number & ")"
            Log(s)

            ' Same answer handling as SupprimerFichier: Yes retries, No asks whether to stop the
            ' install, and any other answer skips the file and returns the error number.
            ret = MsgBox("Impossible de copier le fichier " & ori & vbCrLf & "Vers le fichier " & des & " : " & Chr(13) & erreur_txt & " (" & erreur_no & ")" & Chr(13) & Chr(13) & "Voulez-vous réessayer ?", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Critical, "Installation DALNERIA")

            If ret = MsgBoxResult.Yes Then
                terminer = False
                Resume Next
            End If

            If ret = MsgBoxResult.No Then
                If MsgBox("Etes-vous vraiment sûr de vouloir arrêter l'installation ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Installation DALNERIA") = MsgBoxResult.Yes Then
                    s = "Installation arrêtée par l'utilisateur..."
                    Log(s)
                    MauvaisePioche()
                Else
                    terminer = False
                    Resume Next
                End If
            End If

            s = "Copie du fichier " & des & " ignorée par l'utilisateur"
            Log(s)

            CopierFichier = erreur_no
        End If

    End Function
    ''' <summary>
    ''' Shows the failure notice, then End terminates the whole program at once. Every caller relies
    ''' on this call never returning.
    ''' </summary>
    Sub MauvaisePioche()
        MsgBox("L'installation ne s'est pas terminée correctement." & Chr(13) & "Vous devrez relancer l'installation avant d'utiliser votre logiciel.", MsgBoxStyle.Exclamation, "Installation DALNERIA")
        End
    End Sub
    Function CopieConfirmee(ByRef ori As String, ByRef des As String) As Boolean
        Dim s As String
        Dim vinfo_ori As tVersionInfo
        Dim vinfo_des As tVersionInfo
        Dim dinfo_ori As tDateInfo
        Dim dinfo_des As tDateInfo

        If Dir$(des) = "" Then
            CopieConfirmee = True
            Exit Function
        End If

        vinfo_ori = VersionInfo(ori)
        dinfo_ori = DateInfo(ori)

        vinfo_des = VersionInfo(des)
        dinfo_des = DateInfo(des)

        s = Chr(13) & "Etes-vous sûr de vouloir remplacer le fichier " & des & " ?" & Chr(13) & Chr(13)
        s = s & "Fichier copié :" & Chr(13)
        If VersionToString(vinfo_ori) <> "0.0.0.0" Then
            s = s & "               Version : " & VersionToString(vinfo_ori)
            s = s & "   Date : " & dinfo_ori.ModifiedTime
        Else
            s = s & "               Date : " & dinfo_ori.ModifiedTime
        End If
        s = s & Chr(13) & Chr(13)
        s = s & "Fichier à remplacer :" & Chr(13)
        If VersionToString(vinfo_des) <> "0.0.0.0" Then
            s = s & "               Version : " & VersionToString(vinfo_des)
            s = s & "   Date : " & dinfo_des.ModifiedTime
        Else
            s = s & "               Date : " & dinfo_des.ModifiedTime
        End If
        s = s & Chr(13) & Chr(13)

        If MsgBox(s, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Installation DALNERIA") = MsgBoxResult.Yes Then
            CopieConfirmee = True
        Else
            CopieConfirmee = False
        End If

    End Function
    ''' <summary>
    ''' Counts the lines traiter_fichier will count in gNbFichiersCopies: non-comment lines that
    ''' contain a '*'. This gives the progress total for the labels. A missing file gives 0.
    ''' </summary>
    Function CompterLignes(ByRef Fichier As String) As Integer
        Dim ligne As String
        Dim p1 As Short

        If Dir$(Fichier) = "" Then
            CompterLignes = 0
            Exit Function
        End If

        ' File number 1 is also used by traiter_fichier, so this count must finish and close the
        ' file before the script is run.
        FileOpen(1, Fichier, OpenMode.Input)
        If Not (EOF(1)) Then
            Do
                ligne = LineInput(1)
                ' Uses Len of the raw line rather than Len(Trim). A whitespace-only line has no
                ' '*', so the totals still match those of traiter_fichier.
                If Len(ligne) <> 0 And Left(ligne, 1) <> "'" And Left(ligne, 1) <> "*" And Left(ligne, 1) <> ";" And Left(ligne, 1) <> """" And Left(ligne, 1) <> "/" Then
                    p1 = InStr(ligne, "*")
                    If p1 > 0 Then
                        CompterLignes = CompterLignes + 1
                    End If
                End If
            Loop While Not (EOF(1))
        End If
        FileClose(1)
    End Function
    ''' <summary>
    ''' Deletes the file if it exists. A missing file is a silent no-op, and any error is logged
    ''' instead of raised.
    ''' </summary>
    Sub KillFile(ByRef file As String)
        Dim s As String
        On Error GoTo problemdelete

        ' test si le fichier existe
        If Dir$(file) = "" Then
            Exit Sub
        End If

        ' supprime le fichier (c'est un fichier)
        Kill(file)
        s = "Suppression du fichier " & file
        Log(s)
        Exit Sub

problemdelete:
        s = "Erreur de suppression du fichier " & file
        Log(s)
    End Sub

    ''' <summary>
    ''' Kills every running process whose name equals NameProcess, ignoring case and without an
    ''' extension. An empty name does nothing. A Kill failure is logged and the scan continues with
    ''' the next process. Any other error ends the Sub silently through forgetit.
    ''' </summary>
    Sub KillProcess(ByRef NameProcess As String, ByRef ExeToShellIfCantKill As String, ByRef MessageIfKillOK As String)
        Dim uProcess As PROCESSENTRY32
        Dim nomProcess As String
        Dim i As Short
        Dim s As String
        Dim f As String

        s = ""
        f = ""
        On Error GoTo forgetit
        If NameProcess <> "" Then
            Dim processus() As Process = Process.GetProcesses()
            For i = 0 To processus.Length - 1
                nomProcess = processus(i).ProcessName
                If UCase(nomProcess) = UCase(NameProcess) Then
                    ' Kill throws on access denied or when the process has already exited. Resume
                    ' Next turns that into an Err value that is logged and then cleared.
                    On Error Resume Next
                    processus(i).Kill()
                    If Err.Number <> 0 Then
                        Log("Erreur arret du processus " & NameProcess & " : " & Err.Description)
                        Err.Clear()
                    End If
                    On Error GoTo forgetit
                End If
            Next
        End If

forgetit:
    End Sub
    ''' <summary>
    ''' Blocks until no process has the exact name NameProcess, checking every two seconds. There is
    ''' no upper bound on the wait. An enumeration error ends it through forgetit2.
    ''' </summary>
    Sub AttendrefinProcess(ByRef NameProcess As String, ByRef ExeToShellIfCantKill As String, ByRef MessageIfKillOK As String)
        Dim nomProcess As String
        Dim i As Short
        Dim proc_flg As Boolean
        Dim s As String

        s = ""
        On Error GoTo forgetit2
        If NameProcess <> "" Then
            Do
                Wait(2)
                proc_flg = False
                Dim processus() As Process = Process.GetProcesses()
                For i = 0 To processus.Length - 1
                    nomProcess = processus(i).ProcessName
                    If UCase(nomProcess) = UCase(NameProcess) Then
                        proc_flg = True
                        Exit For
                    End If
                Next
            Loop Until proc_flg = False
        End If

forgetit2:
    End Sub
    ''' <summary>
    ''' Grants FullControl to the account in fic on the folder in ori. The result is 0 when ori is
    ''' empty, in which case nothing is done, and otherwise -1, including after a successful grant.
    ''' An empty fic sets 0 but still reaches the grant attempt.
    ''' </summary>
    Function donnerdroits(ByVal dins As tInstruction) As Int16
        Dim di As DirectoryInfo
        Dim dirAC As DirectorySecurity
        Dim daccessrule As FileSystemAccessRule
        donnerdroits = -1

        If dins.fic = "" Then donnerdroits = 0
        If dins.ori = "" Then
            donnerdroits = 0
            Exit Function
        End If

        ' The folder path is normalised to end with "\" before the check and before building the
        ' DirectoryInfo.
        If MajBdIxranix.FileExists(dins.ori & IIf(Mid(dins.ori, Len(dins.ori), 1) = "\", "", "\")) Then

            di = New DirectoryInfo(dins.ori & IIf(Mid(dins.ori, Len(dins.ori), 1) = "\", "", "\"))
            dirAC = di.GetAccessControl
            Try
                ' ContainerInherit and ObjectInherit with InheritOnly make the rule apply to
                ' subfolders and files, but not to the folder itself.
                daccessrule = New FileSystemAccessRule(dins.fic, FileSystemRights.FullControl, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.InheritOnly, AccessControlType.Allow)
                dirAC.AddAccessRule(daccessrule)
                daccessrule = Nothing

                ' The rule only takes effect when SetAccessControl writes the changed descriptor
                ' back. A failure here or in the rule creation is logged, not raised.
                di.SetAccessControl(dirAC)
                dirAC = Nothing
            Catch ex As Exception
                Log("Erreur attribution des droits sur " & dins.ori & " pour " & dins.fic & " : " & ex.Message)
            End Try

            di = Nothing

        End If

    End Function
    ' permet de creer un raccourci dans le bureau
    ' les arguments sontD:\msysgit\bin\nircmd.exe monitor off et D:\msysgit\bin
    Public Sub creerraccourcidansdossier(ByVal wraccourci As String, ByVal cible As String)

        ' Creates or overwrites the .lnk at wraccourci through the Windows Script Host shell
        ' object. The target also serves as the icon source.
        Dim myshell As New IWshRuntimeLibrary.WshShell
        Dim wrCommande As IWshRuntimeLibrary.WshShortcut
        wrCommande = myshell.CreateShortcut(wraccourci)
        wrCommande.TargetPath = cible
        wrCommande.IconLocation = cible
        Dim rep As String
        rep = ""
        If Not (cible = "") Then
            Dim po As Int32
            ' The working directory is the target's folder including its trailing backslash. For
            ' example, "C:\Prog\app.exe" gives "C:\Prog\". A target without any backslash gets an
            ' empty working directory.
            po = InStrRev(cible, "\", , CompareMethod.Text) ' on cherche a partir de la droite le \
            ' <po> caracteres se trouvent a gauche
            If po > 0 Then
                rep = Mid(cible, 1, po)
            End If
        End If
        wrCommande.WorkingDirectory = rep
        wrCommande.Save()

    End Sub
    ''' <summary>
    ''' Deletes dossiercible + wraccourci + ".lnk" joined as written, so dossiercible must already
    ''' end with "\". Any error, such as a missing folder, is swallowed.
    ''' </summary>
    Sub supprimerraccourcidansdossier(ByVal wraccourci As String, ByVal dossiercible As String)
        Try
            System.IO.File.Delete(dossiercible + wraccourci + ".lnk")
        Catch ex As Exception

        End Try
    End Sub
End Module
