''' <summary>
''' Wraps cabinet archive work for the library: small path helpers, extraction handed to a CABFile
''' object, and creation by running cabarc.exe from the application folder. The module field
''' CABFile_Renamed is shared state. CabExtraire or SetCabFile must set it before CabinetCallback
''' can forward notifications; until then the callback returns 0. To create an archive, the code
''' writes the full paths of the listed files to a temporary list file, then calls ShellSynchrone,
''' which blocks until the tool exits. Errors are reported through message boxes or
''' otlb.AfficherErreur and come back as False.
''' </summary>
Module Cabinet

    'compression et decompression des fichiers

    'Type correspondant a la structure FileInCabinetInfo
    Private CABFile_Renamed As CABFile
    ''' <summary>
    ''' Mirrors a record passed by reference to CabinetCallback; Initialize must run before
    ''' FullTargetName is used, and it allocates indexes 0 to MAXPATH, so 261 bytes.
    ''' </summary>
    Public Structure FileInCabinetInfo
        Dim NameInCabinet As Integer
        Dim FileSize As Integer
        Dim Win32Error As Integer
        Dim DosDate As Short
        Dim DosTime As Short
        Dim DosAttribs As Short
        <VBFixedArray(MAXPATH)> Dim FullTargetName() As Byte
        Public Sub Initialize()
            ReDim FullTargetName(MAXPATH)
        End Sub
    End Structure

    ''' <summary>
    ''' Same value as the Windows MAX_PATH limit of 260 characters.
    ''' </summary>
    Private Const MAXPATH As Short = 260

    'gestion de la compatibilite win 98 win 2000
    Private Declare Function GetOSVersion Lib "KERNEL32" Alias "GetVersionExA" (ByRef lpVersionInformation As OSVERSIONINFO) As Integer

    Private Const VER_PLATFORM_WIN32_NT As Integer = 2

    ''' <summary>
    ''' Adds a trailing backslash only when missing: "C:\dir" gives "C:\dir\", and an empty string
    ''' gives "\".
    ''' </summary>
    Public Function fFixPath(ByRef strPath As String) As String
        'ajoute le \ final, si besoin
        If Right(strPath, 1) = "\" Then
            fFixPath = strPath
        Else
            fFixPath = strPath & "\"
        End If
    End Function

    ''' <summary>
    ''' Splits at the last backslash and keeps it in the path part: "C:\a\b.txt" gives "C:\a\" and
    ''' "b.txt". With no backslash, the path is vbNullString and the whole input is the file name.
    ''' Results come back only through the ByRef arguments.
    ''' </summary>
    Public Function fSplitFile(ByVal strFull As String, _
                               ByRef strPath As String, _
                               ByRef strFile As String)
        Dim intPos As Integer

        'trouve le dernier antislash
        intPos = InStrRev(strFull, "\")

        If intPos > 0 Then
            strPath = Left(strFull, intPos)
            strFile = Mid(strFull, intPos + 1)
        Else
            strPath = vbNullString
            strFile = strFull
        End If
    End Function


    ''' <summary>
    ''' Tries the whole path first; on error 76 it walks back to the deepest ancestor that exists or
    ''' can be made, then creates each lower level in turn. Because strPath is ByRef, removing the
    ''' trailing backslash also changes the caller's variable.
    ''' </summary>
    Public Function fMakePath(ByRef strPath As String) As Boolean
        'ce sous programme cree un chemin de repertoires
        'contrairement au mkdir, tous les sous_repertoires intermediaires sont
        'crees si besoin
        Dim arrayPath() As String
        Dim iLoop As Integer
        Dim intj As Integer
        Dim intUboundArray As Integer
        Dim strNewDir As String = ""

        Dim intLboundArray As Integer

        If Len(strPath) = 0 Then Return False
        ' From here each MkDir failure is read from Err.Number instead of raising an exception.
        On Error Resume Next

        'vire le dernier antislash
        'sur un chemin du type "C:\", le mkdir cafouille!
        If Right(strPath, 1) = "\" Then
            strPath = Left(strPath, Len(strPath) - 1)
        End If

        ' vérifie que le chemin n'existe pas (ou ne peut etre cree)
        MkDir(strPath)
        ' Error 76 means a parent folder is missing, so it falls through to the level-by-level
        ' creation; 75 is taken as the folder already existing.
        Select Case Err.Number
            Case 76 ' chemin non trouve
            Case 75 ' fichier existe deja
                Return True
            Case 0
                ' répertoire créé sans problème
                Return True
            Case Else
                Return False
        End Select

        'sinon il faut le creer: un par un...
        arrayPath = Split(strPath, "\")
        intLboundArray = LBound(arrayPath)
        intUboundArray = UBound(arrayPath)

        ' Example: "C:\a\b\c" splits into C:, a, b and c; the loop tries "C:\a\b", then "C:\a",
        ' and stops at the first one that is created or already exists.
        For iLoop = intUboundArray - 1 To intLboundArray Step -1
            Err.Clear()
            strNewDir = vbNullString
            For intj = intLboundArray To iLoop
                strNewDir = strNewDir & "\" & arrayPath(intj)
            Next intj
            'vire le slash de début
            If Len(strNewDir) > 1 Then strNewDir = Mid(strNewDir, 2)

            MkDir(strNewDir)
            Select Case Err.Number
                Case 76 ' chemin non trouve
                Case 75 ' fichier existe deja
                   ' repertoire deja cree
                    Exit For
                Case 0
                    Exit For
                Case Else
                    Return False
            End Select
        Next iLoop

        'repertoire de base present, on cree les sous
        For intj = iLoop + 1 To intUboundArray
            Err.Clear()
            strNewDir = strNewDir & "\" & arrayPath(intj)
            MkDir(strNewDir)
            If Err.Number <> 0 Then Return False
        Next intj
        Return True
    End Function

    ''' <summary>
    ''' Sets the object CabinetCallback forwards to, replacing any object CabExtraire left there.
    ''' </summary>
    Public Sub SetCabFile(ByRef cab As CABFile)
        CABFile_Renamed = cab
    End Sub
    ''' <summary>
    ''' Passes each notification to the stored CABFile, converting Param2 to IntPtr; with no object
    ''' stored it returns the default 0.
    ''' </summary>
    Function CabinetCallback(ByVal Context As Integer, ByVal Notification As Integer, ByRef Param1 As FileInCabinetInfo, ByVal Param2 As Integer) As Integer
        If (CABFile_Renamed Is Nothing) = False Then CabinetCallback = CABFile_Renamed.CabCallBack(Context, Notification, Param1, CType(Param2, IntPtr))
    End Function


    ''' <summary>
    ''' The new CABFile also becomes the target of CabinetCallback. An empty cab name shows a
    ''' message and then goes to the error label, so otlb.AfficherErreur also runs; an empty output
    ''' path only shows a message.
    ''' </summary>
    Public Function CabExtraire(ByRef CabName As String, ByRef OutputPath As String) As Boolean
        'extrait un cab dans un repertoire et en supprime ensuite l'extension
        On Error GoTo CabExtraire_Error

        If Len(CabName) = 0 Then
            MsgBox("ERREUR SYSTEME : nom du CAB non défini dans CabExtraire", MsgBoxStyle.Critical, "Module de communication IxraNix")

            GoTo CabExtraire_Error
        End If

        If Len(OutputPath) = 0 Then
            MsgBox("ERREUR SYSTEME : chemin d'extraction non défini dans CabExtraire", MsgBoxStyle.Critical, "Module de communication IxraNix")
            CabExtraire = False
            Exit Function
        End If

        CABFile_Renamed = New CABFile
        CABFile_Renamed.CabName = CabName

        CABFile_Renamed.Extractparexe(CabName, OutputPath, Nothing)

        CabExtraire = True

        Exit Function

CabExtraire_Error:
        otlb.AfficherErreur()
        Return False

    End Function


    ''' <summary>
    ''' Reads CabFileName from index 1 to CabFileNameCount, so index 0 is ignored and the array
    ''' needs at least CabFileNameCount + 1 elements. It succeeds only if cabarc.exe exits with 0
    ''' and CabName exists afterwards.
    ''' </summary>
    Public Function CabCreer(ByRef CabName As String, _
                             ByRef InputPath As String, _
                             ByRef CabFileName() As String, _
                             ByRef CabFileNameCount As Integer) As Boolean
        'compresse un repertoire dans un cab et supprime le <cab> avant si il existe
        On Error GoTo CabCreer_Error

        Dim strFileTemp As String = ""
        Dim strFileOutput As String = ""
        Dim lastdir As String
        Dim strDossier As String = ""
        Dim WinRarName As String


        CabCreer = False
        If Len(CabName) = 0 Then

            MsgBox("ERREUR SYSTEME : nom du CAB non défini dans CabCreer", MsgBoxStyle.Critical, "Module de communication IxraNix")

            CabCreer = False
            Exit Function
        End If

        If Len(InputPath) = 0 Then
            MsgBox("ERREUR SYSTEME : chemin non défini dans CabCreer", MsgBoxStyle.Critical, "Module de communication IxraNix")

            CabCreer = False
            Exit Function
        End If

        If CabFileNameCount = 0 Then
            MsgBox("ERREUR SYSTEME : liste des fichiers incorrecte dans CabCreer", MsgBoxStyle.Critical, "Module de communication IxraNix")

            CabCreer = False
            Exit Function
        End If
        If Right(InputPath, 1) <> "\" Then InputPath = InputPath & "\"

        lastdir = My.Application.Info.DirectoryPath
        If Right(lastdir, 1) <> "\" Then lastdir = lastdir & "\"

        strFileTemp = lastdir

        strFileOutput = lastdir

        WinRarName = lastdir & "cabarc.exe"
        strFileTemp = strFileTemp & "DALNERIA_cabarc.tmp"
        strFileOutput = strFileOutput & "DALNERIA_cabarc.out"
        If Dir(WinRarName) = "" Then
            MsgBox("Impossible de créer le fichier " & CabName & " : " & _
                   vbCrLf & "Utilitaire " & WinRarName & " non trouvé.", MsgBoxStyle.Critical, "Module de communication IxraNix")

            CabCreer = False
            Exit Function
        End If
        ' Builds the folder given after -P by removing a drive prefix ("C:\Temp\" gives "Temp\")
        ' or a leading backslash; other paths are used as they are.
        If Mid(InputPath, 2, 1) = ":" Then
            'c:\machin\machin
            strDossier = Right(InputPath, Len(InputPath) - 3)

        ElseIf Left(InputPath, 1) = "\" Then
            strDossier = Right(InputPath, Len(InputPath) - 1)

        Else
            strDossier = InputPath
        End If

        ' File number 52 is fixed, and the error handler closes the same number. WriteLine puts
        ' each full path in quotes, one per line.
        FileOpen(52, strFileTemp, OpenMode.Output)
        For pointfn As Short = 1 To CShort(CabFileNameCount)
            WriteLine(52, InputPath & CabFileName(pointfn))
        Next pointfn
        FileClose(52)
        ' The @ argument makes the tool read its file list from the temporary file written just
        ' above.
        If ShellSynchrone(WinRarName, "-r -p -P """ & strDossier & "\"" N """ & CabName & """ @""" & strFileTemp & """", 1) <> 0 OrElse Dir(CabName) = "" Then
            CabCreer = False
            Exit Function
        End If
        CabCreer = True

        Exit Function

CabCreer_Error:
        FileClose(52)
        otlb.AfficherErreur()
        CabCreer = False

    End Function

    ''' <summary>
    ''' Calls CabCreer ten times with the same three files, producing archives 1.cab to 10.cab;
    ''' index 0 of the list stays unused to match CabCreer's 1-based reading.
    ''' </summary>
    Public Sub CabTests()
        Dim v As Short
        Dim listefichier(3) As String
        'calcul dynamique du nombre de fichiers dans le cabinet
        Dim listefichiertaille As Integer
        Dim cabnom As String
        Dim cabrep As String

        listefichiertaille = 3

        listefichier(1) = "TestDurand.xml"
        listefichier(2) = "TestDurand_fichiers\correspondance\import_c1.bmp"
        listefichier(3) = "TestDurand_fichiers\correspondance\import_c2.DOC"
        For v = 1 To 10
            cabnom = "c:\temp\" & v & ".cab"
            cabrep = "c:\Temp"
            CabCreer(cabnom, cabrep, listefichier, listefichiertaille)
        Next v

    End Sub

    ''' <summary>
    ''' windowsstyle is cast to ProcessWindowStyle, where 1, the value CabCreer passes, is Hidden.
    ''' It returns the exit code after WaitForExit, or -1 if the process is not reported as exited.
    ''' </summary>
    Public Function ShellSynchrone(ByVal exename As String, _
                                   ByVal arguments As String, _
                                   ByVal windowsstyle As Integer) As Integer
        Dim procObj As Process
        Dim procID As Integer

        Dim procInfo As New ProcessStartInfo(exename)
        procInfo.Arguments = arguments
        procInfo.WindowStyle = windowsstyle

        procObj = Process.Start(procInfo)
        procID = procObj.Id
        procObj.WaitForExit() 'on attend la fin
        Dim rescode As Integer = -1
        If procObj.HasExited Then
            rescode = procObj.ExitCode
        End If
        procObj.Dispose()
        ShellSynchrone = rescode
    End Function

    'gestion 98 2000
    Private Structure OSVERSIONINFO

        ''' <summary>
        ''' The GetVersionEx API expects this field to hold the structure size before the call.
        ''' </summary>
        Dim dwOSVersionInfoSize As Integer

        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer

        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)> Dim szCSDVersion() As Char

    End Structure


End Module
