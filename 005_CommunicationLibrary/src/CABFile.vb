Option Explicit On


Imports System.Runtime.InteropServices
Imports System.IO

''' <summary>
''' Wraps SetupAPI cabinet iteration. CabName must be set before any call. Counting, reporting, XML
''' listing and extraction all run through CabCallBack, and the context value chosen for each call
''' decides which one runs.
''' </summary>
Friend Class CABFile


#Region "Class Data"

    ' ------------------------------------------ 
    ' Name:         CabFile.cls
    ' Description:  Object to control operations of Microsoft Cabinet File
    '               using Windows API. No cabinet files (.CAB) are required,
    '        as all of the API calls are made from Setupapi.DLL, that
    '        ships with all versions of Windows NT and Windows 95.
    '
    ' Created:      8/2/99
    ' Set Reference in VB to Cabinet.DLL
    'This code executes an Expand.exe application when extracting a file.
    ' ------------------------------------------ 

    ' Private Variables
    Private mstrFileToExtract As String
    Private mstrOutputPath As String
    Private mstrOutputFile As String

    Private mlngCount As Integer
    ' for XML operations
    Private Const conXMLHeader As String = "<?xml version=""1.0""?>"

    ''' <summary>
    ''' Field order and sizes make up the native layout. FullTargetName is a fixed inline buffer of
    ''' 260 characters.
    ''' </summary>
    Public Structure CabFileData
        Dim CabFileName As IntPtr           'STRPTR2str
        Dim CabFileSize As Integer            'ULONG
        Dim CabError As Integer               'ULONG
        Dim CabDate As Short                  'UINT
        Dim CabTime As Short                  'UINT
        Dim CabAttr As Short                  'UINT
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public FullTargetName As String     'TCHAR 
    End Structure

    ' Public Variables
    Public CabName As String


    ' Public Events
    '
    '----------------------------------------------------
    ' Name: FileFound()
    ' Raised for CabCount, CabXML events
    '----------------------------------------------------
    '
    Public Event FileFound(ByVal FileName As String, _
                           ByVal DateTime As Date, _
                           ByVal Size As Object, _
                           ByVal Path As String)

    '----------------------------------------------------
    ' Name: BeforeExtract()
    ' Raised for CabExtract events.
    '----------------------------------------------------
    '
    Public Event BeforeExtract(ByVal FileName As String, _
                               ByRef Cancel As Boolean)

    '----------------------------------------------------
    ' Name: AfterExtract()
    ' Raised for CabExtract events.
    '----------------------------------------------------
    '
    Public Event AfterExtract(ByVal FileName As String)

#End Region

#Region "Constants, DLLs, and Private Types"

    ' --------------------------------
    ' =  CONSTANTS
    ' --------------------------------
    '

    ' CABFile object errors.
    Public Enum Errors
        errNoCabFile = &H800407A4
    End Enum


    ' Object constants.
    Private Const conClass As String = "CabFile"
    ''' <summary>
    ''' Must equal Errors.errNoCabFile. fGetError maps this value to the missing-CabName message.
    ''' </summary>
    Private Const conErrBase As Integer = &H800407A4


    ' CABFile object error descriptions.
    Private Const conErrNoCabFile As String = _
                        "You must set the CabName property before " & _
                            "taking any action on the CabFile object."

    Private Const conErrUnknown As String = "Unknown error."

    ' for XML operations
    Private Const conXMLFile As String = "FILE"
    Private Const conXMLName As String = "NAME"
    Private Const conXMLDate As String = "DATE"
    Private Const conXMLSize As String = "SIZE"
    Private Const conXMLFullName As String = "FULLNAME"
    Private Const conXMLPath As String = "PATH"
    Private Const conXMLTop As String = "CABFILE"
    Private Const conXMLCabFile As String = "CABFILENAME"
    Private Const conXMLFileCount As String = "FILECOUNT"

    Private mstrXML As String

    ' Define the FILEOP callback notification.
    Private Enum SetupIterateCabinetActions
        sicCount = 0
        sicReport = 1
        sicExtract = 2
        sicGetXML = 3
    End Enum

  
    ''' <summary>
    ''' These values are returned to SetupIterateCabinet and must keep 0, 1 and 2 in this order.
    ''' </summary>
    Private Enum FILEOP
        FILEOP_ABORT = 0
        FILEOP_DOIT = 1
        FILEOP_SKIP = 2
    End Enum
 
    ' ====================================================
    ' =  DLLS    
    ' ======================================================
    ' 

    Private Declare Function SetupIterateCabinet Lib "setupapi.dll" Alias "SetupIterateCabinetA" (ByVal CabinetFile As String, ByVal Reserved As Integer, ByVal MsgHandler As CabCallBack_A, ByVal Context As Integer) As Integer

    Private Declare Function lstrlen Lib "KERNEL32" Alias "lstrlenA" (ByVal lpString As Integer) As Integer
    Private Declare Sub CopyMemory Lib "KERNEL32" Alias "RtlMoveMemory" (ByRef Destination As String, ByRef Source As String, ByVal Length As Integer)

  
    Private Structure FILEPATHS
        Public Target As Integer
        Public Source As Integer
        Public Win32Error As Integer
        Public Flags As Integer
    End Structure

    ' Private API structures used by SetupIterateCabinet.
    Private Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure

    Private Declare Function DosDateTimeToFileTime Lib "KERNEL32" (ByVal wFatDate As Integer, ByVal wFatTime As Integer, ByRef lpFileTime As FILETIME) As Integer

    Private Declare Function FileTimeToLocalFileTime Lib "KERNEL32" (ByRef lpFileTime As FILETIME, ByRef lpLocalFileTime As FILETIME) As Integer

    Private Declare Function FileTimeToSystemTime Lib "KERNEL32" (ByRef lpFileTime As FILETIME, ByRef lpSystemTime As SYSTEMTIME) As Integer

    Private Structure SYSTEMTIME
        Dim intYear As Short
        Dim intMonth As Short
        Dim intDayOfWeek As Short
        Dim intDay As Short
        Dim intHour As Short
        Dim intMinute As Short
        Dim intSecond As Short
        Dim intMilliseconds As Short
    End Structure

    ''' <summary>
    ''' These notification codes must match the values SetupAPI sends to the callback.
    ''' </summary>
    Private Const SPFILENOTIFY_FILEINCABINET As Integer = &H11
    Private Const SPFILENOTIFY_NEEDNEWCABINET As Integer = &H12
    Private Const SPFILENOTIFY_FILEEXTRACTED As Integer = &H13
    Private Const NO_ERROR As Short = 0

#End Region

#Region "Class Initialization and Termination"
   

#End Region

#Region "Public Methods for the CabFile Object"

    '----------------------------------------------------
    ' Name: CABFile_GetCount()
    ' Raises FileFound() event
    '----------------------------------------------------
    '
    Public ReadOnly Property FileCount() As Integer

        Get
            On Error GoTo CABFile_CABCountErr

            Dim lngR As Integer, lngError As Integer
            ' check for setting of cab name property
            If Len(CabName) = 0 Then
                Err.Raise(conErrBase, _
                          conClass, _
                          fGetError(conErrBase))
            Else
                ' The delegate must stay referenced until SetupIterateCabinet returns, because
                ' native code calls back through it for every entry.
                Dim fDelegate As CabCallBack_A

                Cabinet.SetCabFile(Me)

                fDelegate = AddressOf CabCallBack
                mlngCount = 0

                ' The Context is Nothing, which arrives as 0 and so runs the sicCount branch of
                ' CabCallBack.
                lngR = SetupIterateCabinet(CabName, _
                          0, _
                          fDelegate, _
                          Nothing)

                ' A return of 0 means the iteration failed. Declare statements record the last
                ' Win32 error, so Err.LastDllError holds the cause here.
                If lngR = 0 Then
                    ' error reading cab, error was set
                    Err.Raise(Err.LastDllError, conClass, _
                              fErrToText(Err.LastDllError))
                End If
            End If

            Return mlngCount

CABFile_CABCountExit:
            Exit Property

CABFile_CABCountErr:
            Err.Raise(Err.Number, Err.Source, Err.Description)
            Resume CABFile_CABCountExit

        End Get

    End Property

    '----------------------------------------------------
    ' Name: CabExtract()
    ' Raises: Before, AfterExtract events
    '----------------------------------------------------
    '
    Public Function Extract(Optional ByVal FileToExtract As String = Nothing, _
                            Optional ByVal OutputPath As String = Nothing, _
                            Optional ByVal OutputFile As String = Nothing) As Boolean
        'with cab

        Dim lngR As Integer, lngError As Integer, fDelegate As CabCallBack_A
        On Error GoTo CABFile_CABExtractErr

        ' check for variables set via AxVB object
        If Len(CabName) = 0 Then
            Err.Raise(conErrBase, _
                      conClass, _
                      fGetError(conErrBase))
        Else

            Cabinet.SetCabFile(Me)
            ' These fields are read by the callbacks during this iteration, so they must be set
            ' before SetupIterateCabinet is called.
            mstrFileToExtract = FileToExtract
            mstrOutputPath = OutputPath
            mstrOutputFile = OutputFile

            fDelegate = AddressOf CabCallBack

            lngR = SetupIterateCabinet(CabName, _
                       0, _
                       fDelegate, _
                       SetupIterateCabinetActions.sicExtract)

            If lngR = 0 Then
                ' The error is read once before MsgBox runs. Extract reports the failure and
                ' returns False instead of raising.
                lngError = Err.LastDllError

                MsgBox("Erreur dans la lecture du fichier : " & Trim(Str(lngError)) & " " & fErrToText(Err.LastDllError))
            End If
        End If


        ' True only when SetupIterateCabinet returned nonzero. A missing CabName raises instead of
        ' returning False.
        Extract = lngR <> 0

CABFile_CABExtractExit:
        Exit Function

CABFile_CABExtractErr:
        Err.Raise(Err.Number, Err.Source, Err.Description)
        Resume CABFile_CABExtractExit
        Resume

    End Function
    ''' <summary>
    ''' This runs a process and blocks the calling thread until it exits. If the process cannot be
    ''' started, a message box is shown and no exception reaches the caller.
    ''' </summary>
    Public Sub ShellandWait(ByVal ProcessPath As String, Optional ByVal processargs As String = Nothing)
        Try
            Dim myProcess As Process = New Process
            myProcess.StartInfo.FileName = ProcessPath
            If processargs IsNot Nothing Then
                myProcess.StartInfo.Arguments = processargs
            End If
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            myProcess.Start()
            myProcess.WaitForExit()
            ' Close releases the process handle once the wait has ended.
            myProcess.Close()
        Catch ex As Exception
            MessageBox.Show("Impossible de lancer " & ProcessPath, "Erreur")

        End Try
    End Sub
    ''' <summary>
    ''' This builds an expand.exe command line and waits for it to finish. For example,
    ''' FileToExtract "a.cab", OutputFile "x.txt" and OutputPath "C:\out" give -R "a.cab" -F:"x.txt"
    ''' "C:\out". Without FileToExtract, expand.exe is not run.
    ''' </summary>
    Public Function Extractparexe(Optional ByVal FileToExtract As String = Nothing, _
                            Optional ByVal OutputPath As String = Nothing, _
                            Optional ByVal OutputFile As String = Nothing) As Boolean
        'with cab

        Dim strargs As String = ""

        Extractparexe = False

        ' create the requred command line for expand.exe: expand the_cab_file.cab   [-f:filespec] target_path 

        '-f : filespec] [-d] [-v num] [-c] [-r] [-l path] source[target]

        'first the file to disgorge
        If FileToExtract Is Nothing Then
            'you dolt dont forget the file to extract(s) we could use *.*
            Exit Function
        Else
            strargs = "-R " & fQuoteArg(FileToExtract)
        End If

        ' name the expanded file ?     OutputFile
        If OutputFile Is Nothing Then
        Else
            strargs = strargs & " -F:" & fQuoteArg(OutputFile)
        End If

        'where is it going to It does have to be a path create on the host in advance 
        If OutputPath Is Nothing Then
            'don't know where to put it...but... lets assume that we have soimething
        Else
            strargs = strargs & " " & fQuoteArg(OutputPath)
        End If

        ' This blocks until expand.exe exits.
        Call ShellandWait("expand.exe", strargs)
        Extractparexe = True

CABFile_CABExtractparexeExit:
        Exit Function

CABFile_CABExtractparexeErr:
        Err.Raise(Err.Number, Err.Source, Err.Description)
        Resume CABFile_CABExtractparexeExit
        Resume

    End Function

    '----------------------------------------------------
    ' Name: CabGetInfo()
    ' Raises: FileFound
    '----------------------------------------------------
    '
    Public Function GetInfo(Optional ByRef FileToInvestigate As String = Nothing) As Boolean

        Dim lngR As Integer, lngError As Integer, fDelegate As CabCallBack_A
        On Error GoTo CABGetInfoErr

        ' check for variables set via AxVB object
        If Len(CabName) = 0 Then
            Err.Raise(conErrBase, _
                      conClass, _
                      fGetError(conErrBase))
        Else

            ' set this object so callback can use
            Cabinet.SetCabFile(Me)
            ' An empty name reports every entry. A full entry name reports that entry only.
            mstrFileToExtract = FileToInvestigate
            fDelegate = AddressOf CabCallBack


            lngR = SetupIterateCabinet(CabName, _
                       0, _
                       fDelegate, _
                       SetupIterateCabinetActions.sicReport)

            If lngR = 0 Then
                Err.Raise(Err.LastDllError, conClass, _
                           fErrToText(Err.LastDllError))
            End If
        End If

       
        Return lngR <> 0

CABGetInfoExit:
        Exit Function

CABGetInfoErr:
        Err.Raise(Err.Number, "CabFile.GetInfo", Err.Description)
        Resume CABGetInfoExit

    End Function

    '----------------------------------------------------
    ' Name: CabGetXML()
    ' Raises: FileFound
    '----------------------------------------------------
    '
    Public Function GetXML(Optional ByRef FileToInvestigate As String = Nothing) As String

        Dim lngR As Integer, lngError As Integer
        On Error GoTo CABGetXMLErr

        ' check for variables set via AxVB object
        If Len(CabName) = 0 Then
            Err.Raise(conErrBase, _
                      conClass, _
                      fGetError(conErrBase))
        Else

            Cabinet.SetCabFile(Me)
            mstrFileToExtract = FileToInvestigate
            ' This is cleared on every call so that one GetXML result never carries entries from
            ' an earlier call.
            mstrXML = Nothing

            lngR = SetupIterateCabinet(CabName, _
                      0, _
                      AddressOf CabCallBack, _
                      SetupIterateCabinetActions.sicGetXML)

            If lngR = 0 Then
                Err.Raise(Err.LastDllError, conClass, _
                          fErrToText(Err.LastDllError))
            End If
        End If

        ' With no matching entries the listing is "<FILES></FILES>", which is still wrapped in
        ' CABFILE below.
        mstrXML = fBuildXMLElement(mstrXML, "FILES")

        ' add header and return XML string

        Return conXMLHeader & _
                  fBuildXMLElement(mstrXML, conXMLTop, conXMLCabFile, CabName)

CABGetXMLExit:
        Exit Function

CABGetXMLErr:
        Err.Raise(Err.Number, "CabFile.GetXML", Err.Description)
        Resume CABGetXMLExit

    End Function

#End Region

#Region "External CabCallback function for FilterSub callback"

    '----------------------------------------------------
    ' Name: CABFile_CABCallBack()
    ' Handles Cabinet.DLL callback events for all operations
    ' FileFound, BeforeExtract, AfterExtract events
    '----------------------------------------------------
    '
    Public Delegate Function CabCallBack_A(ByVal ConData As Integer, ByVal Notify As Integer, ByVal Param1 As Cabinet.FileInCabinetInfo, ByVal Param2 As IntPtr) As Integer

    ''' <summary>
    ''' SetupIterateCabinet calls this once per notification. Its return value goes back to
    ''' SetupAPI, so each branch must return a FILEOP value or an error code that fits the
    ''' notification.
    ''' </summary>
    Friend Function CabCallBack(ByVal InstallData As Integer, _
                             ByVal Notification As Integer, _
                             ByVal Param1 As Cabinet.FileInCabinetInfo, _
                             ByVal Param2 As IntPtr) As Integer
        ' check InstallData value set in SetupIterateCabinet()

        Dim udtFP As FILEPATHS

        On Error GoTo CABCallBackErr

        ' Cabinet callbacks come in two forms:
        '   1 - in "pull" mode, where we ask Cabinet if we should 
        '   2 - in "push" notifications. Notifications ask you to take action
        '       - SPFILENOTIFY_NEEDNEWCABINET
        '       - SPFILENOTIFY_FILEINCABINET
        '       - SPFILENOTIFY_FILEEXTRACTED

        Select Case Notification
            Case SPFILENOTIFY_NEEDNEWCABINET
                ' This can happen if we're on a machine with an unsupported OS
                ' such as Win95
                Return 0 ' return false to indicate error

            Case SPFILENOTIFY_FILEEXTRACTED
                ' copy code to do stuff after extracting a file
                ' Param1 carries the FILEPATHS of the file: its Target and Win32Error lie where
                ' NameInCabinet and Win32Error lie.
                udtFP.Target = Param1.NameInCabinet
                udtFP.Win32Error = Param1.Win32Error
                If udtFP.Win32Error = 0 Then
                    ' success!
                    RaiseEvent AfterExtract(fStringFromPointer(udtFP.Target))
                End If
                Return udtFP.Win32Error

            Case SPFILENOTIFY_FILEINCABINET

                ' In this case callback, we can be doing "pull" or "push" operations.
                ' See if the InstallData paramater tells us which operation is being performed.

                Select Case InstallData
                    ' mlngCount is the value that FileCount returns.
                    Case SetupIterateCabinetActions.sicCount
                        ' this is a count operation
                        mlngCount = mlngCount + 1
                        ' 2 is FILEOP_SKIP, so counting visits every entry without extracting any.
                        Return FILEOP.FILEOP_SKIP

                    Case SetupIterateCabinetActions.sicReport
                        ' this is a report operation
                        Return fHandleReport(Param1)

                    Case SetupIterateCabinetActions.sicGetXML
                        ' this is an XML operation
                        Return fHandleXML(Param1)

                    Case SetupIterateCabinetActions.sicExtract
                        ' this is an extract operation
                        Return fHandleExtract(Param1)

                End Select

        End Select

CABCallBackExit:
        Exit Function

CABCallBackErr:
        Err.Raise(Err.Number, "CabFile.CabCallBack", _
                  Err.Description)
        Resume CABCallBackExit

    End Function

    '----------------------------------------------------
    ' Name: fHandleReport()
    ' Handles call back during GetInfo operation
    '   raises FileFound event
    ' returns item number to be EXCLUDED IN ARRAY
    ' 0 returns all items, + returns XL list item number
    '----------------------------------------------------
    '
    Private Function fHandleReport(ByRef fici As Cabinet.FileInCabinetInfo) As Integer

        Dim fileOperation As FILEOP
        Dim strFileFound As String = ""
        Dim fCurrentFile As Boolean
        Dim udtFileTime As FILETIME
        Dim udtSysTime As SYSTEMTIME
        Dim dtmDateTime As Date
        Dim strPath As String = ""
        Dim strFullName As String = ""

        ' FILEOP_SKIP lets the iteration move on to the next entry without extracting anything.
        fileOperation = FILEOP.FILEOP_SKIP
        fCurrentFile = False
        strFullName = fStringFromPointer(fici.NameInCabinet)

        ' Always comes back in form \Dir1\DirN\FileX.xx
        Call Cabinet.fSplitFile(strFullName, strPath, strFileFound)

        If Len(mstrFileToExtract) = 0 Then
            fCurrentFile = True
        Else
            If StrComp(strFullName, mstrFileToExtract, vbTextCompare) = 0 Then
                ' A match is reported and skipped like any other entry. When no name is
                ' set, every entry is reported and skipped.
                fileOperation = FILEOP.FILEOP_SKIP
                fCurrentFile = True
            End If
        End If

        If fCurrentFile Then
            ' The DOS date and time fields are converted to FILETIME first, because the conversion
            ' helpers take FILETIME.
            Call DosDateTimeToFileTime(fici.DosDate, fici.DosTime, udtFileTime)
            dtmDateTime = fFileTimeToVBATime(udtFileTime, False)
            RaiseEvent FileFound(strFileFound, _
                                 dtmDateTime, _
                                 fici.FileSize, _
                                 strPath)
        End If

        Return fileOperation

    End Function

    '----------------------------------------------------
    ' Name: fHandleXML()
    ' Handles call back during GetXML operation
    ' adds info to XML string, class level variable
    ' returns item number to be EXCLUDED IN ARRAY
    ' 0 returns all items, + returns XL list item number
    ' called from CABFile_CABCallBack()
    '----------------------------------------------------
    '
    Private Function fHandleXML(ByRef fici As Cabinet.FileInCabinetInfo) As Integer

        Dim fileOperation As FILEOP
        Dim strFileFound As String = ""
        Dim fCurrentFile As Boolean
        Dim udtFileTime As FILETIME
        Dim udtSysTime As SYSTEMTIME
        Dim dtmDateTime As Date
        Dim strPath As String = ""
        Dim strFullName As String = ""

        On Error GoTo htxmlerr

        fileOperation = FILEOP.FILEOP_SKIP
        fCurrentFile = False

        strFullName = fStringFromPointer(fici.NameInCabinet)
      
        ' Always comes back in form \Dir1\DirN\FileX.xx
        Call Cabinet.fSplitFile(strFullName, strPath, strFileFound)

        If Len(mstrFileToExtract) = 0 Then
            fCurrentFile = True
        Else
            ' Only the file name part is compared here, so "a.txt" matches "sub\a.txt".
            ' fHandleReport compares the full entry name instead.
            If StrComp(strFileFound, mstrFileToExtract, vbTextCompare) = 0 Then
                ' The matching entry is recorded and skipped, and iteration goes on to the
                ' remaining entries.
                fileOperation = FILEOP.FILEOP_SKIP
                fCurrentFile = True
            End If
        End If

        If fCurrentFile Then
            Call DosDateTimeToFileTime(fici.DosDate, fici.DosTime, udtFileTime)
            dtmDateTime = fFileTimeToVBATime(udtFileTime, False)
            ' add 5 values for each found file
            mstrXML = mstrXML & fBuildXMLElement( _
                              fBuildXMLElement(System.Security.SecurityElement.Escape(strFullName), conXMLFullName) & _
                                fBuildXMLElement(System.Security.SecurityElement.Escape(strFileFound), conXMLName) & _
                                fBuildXMLElement(CStr(dtmDateTime), conXMLDate) & _
                                fBuildXMLElement(CStr(fici.FileSize), conXMLSize) & _
                                fBuildXMLElement(System.Security.SecurityElement.Escape(strPath), conXMLPath), _
                                  conXMLFile) & vbCrLf
        End If

        Return fileOperation

htxmlexit:
        Exit Function

htxmlerr:
        Err.Raise(Err.Number, Err.Source, Err.Description)
        Resume htxmlexit

    End Function

    '----------------------------------------------------
    ' Name: fHandleExtract()
    ' Handles call back during GetInfo operation
    ' determine if a particular extract file
    ' called from CABFile_CABCallBack()
    '----------------------------------------------------
    '
    Private Function fHandleExtract(ByRef fici As Cabinet.FileInCabinetInfo) As Long

        Dim fileOperation As FILEOP
        Dim strFileFound As String = ""
        Dim fCurrentFile As Boolean
        Dim fCancel As Boolean
        Dim strPath As String = ""
        Dim strOutputFile As String = ""

        On Error GoTo hexterr

        fileOperation = FILEOP.FILEOP_SKIP
        fCurrentFile = False

        strFileFound = fStringFromPointer(fici.NameInCabinet)


        ' want to know information on a single file
        ' User has set mstrFileToExtract
        If Len(mstrFileToExtract) = 0 Then
            fCurrentFile = True
        Else
            ' The whole name in the cabinet, including any folder part, is compared without regard
            ' to case. For example, "sub\a.txt" does not match "a.txt".
            If StrComp(strFileFound, mstrFileToExtract, vbTextCompare) = 0 Then
                fCurrentFile = True
            End If
        End If

        ' is this the file to handle?
        If fCurrentFile Then
            ' OK, prepare to extract the file.
            RaiseEvent BeforeExtract(strFileFound, fCancel)

            ' if the user cancels, don't do anything
            If Not fCancel Then
                ' we have to intervene to set the output path -- hacky, but fairly
                ' estraitghtforward. We're setting the target to the cab file path
                If Len(mstrOutputFile) > 0 OrElse fIsRelativeEntry(strFileFound) Then
                    strOutputFile = fCalcOutputFile(strFileFound)
                    ' separate the absolute path from the filename,  verify the absolute path, and create it if necessary
                    Cabinet.fSplitFile(strOutputFile, strPath, strFileFound)

                    ' FILEOP_DOIT is returned only after the target folder exists and the target
                    ' name has been written. If the folder cannot be made, the entry stays
                    ' FILEOP_SKIP and nothing is written.
                    If Cabinet.fMakePath(strPath) Then
                        ' The full target path goes into the info structure's target buffer. The
                        ' callback is expected to supply the destination there before returning
                        ' FILEOP_DOIT.
                        Call pCopyStringToArray(fici.FullTargetName, strOutputFile)
                        fileOperation = FILEOP.FILEOP_DOIT
                    End If
                End If
            End If ' not canceled
        End If ' this is a file we're supposed to extract

        Return fileOperation

hextexit:
        Exit Function

hexterr:
        Err.Raise(Err.Number, Err.Source, Err.Description)
        Resume hextexit

    End Function
#End Region

#Region "External Utility Functions"

    ''' <summary>
    ''' Milliseconds are dropped. The date gives the whole days and TimeSerial the fraction; for
    ''' example, 13:45:30 adds 0.573264.
    ''' </summary>
    Private Function fSysTimeToVBATime(ByRef stSysTime As SYSTEMTIME) _
                                       As Date

        ' ------------------------------------------
        ' Name: fSysTimeToVBATime()
        ' Purpose: Takes SYSTEMTIME structure and
        '          converts to Variant Date format
        ' Parameters:
        ' stSystemTime - PARAM - SYSTEMTIME structure
        '          defined in API header
        ' ------------------------------------------
        '
        fSysTimeToVBATime = Date.FromOADate(DateSerial(stSysTime.intYear, stSysTime.intMonth, _
                                    stSysTime.intDay).ToOADate() + _
                                      TimeSerial(stSysTime.intHour, _
                                        stSysTime.intMinute, _
                                        stSysTime.intSecond).ToOADate())
    End Function

    ''' <summary>
    ''' Both callers pass False, so the DOS date in the cabinet is converted without any local-time
    ''' adjustment. If FileTimeToSystemTime fails, the result is the default Date.
    ''' </summary>
    Private Function fFileTimeToVBATime(ByRef ftFileTime As FILETIME, _
                                        Optional ByRef fLocal As Boolean = True) _
                                            As Date

        ' ------------------------------------------
        ' Name: fFileTimeToVBATime()
        ' Purpose: Takes FILETIME structure and
        '          converts to Variant Date format
        ' Parameters:
        ' ftFileTime - PARAM - FILETIME structure
        '          defined in API header
        ' fLocal - PARAM - convert to local time first
        ' ------------------------------------------
        '

        Dim stSysTime As SYSTEMTIME
        Dim ftLocalFileTime As FILETIME

        If fLocal Then
            ' convert to local file time format
            Call FileTimeToLocalFileTime(ftFileTime, ftLocalFileTime)
            ftFileTime = ftLocalFileTime
        End If

        If FileTimeToSystemTime(ftFileTime, stSysTime) Then
            ' convert to system time format
            fFileTimeToVBATime = fSysTimeToVBATime(stSysTime)
        End If

    End Function

    ''' <summary>
    ''' Reads an ANSI, zero-terminated string at ptr. A pointer to "sub\a.txt" gives length 9, and 9
    ''' characters are read. A zero pointer returns "".
    ''' </summary>
    Private Function fStringFromPointer(ByVal ptr As Integer) As String

        ' ------------------------------------------
        ' Name: fStringFromPointer()
        ' Purpose: Some cabinet.dll callbacks define
        '          a string pointer variable such as:
        '          lpstr  PtrItem
        ' Parameters:
        ' PtrItem - Address of address of a
        '           null-terminated string
        ' ------------------------------------------
        '

        Dim strBuff As String, lngLen As Integer
        ' get length of string to be built
        lngLen = lstrlen(ptr)

        strBuff = Space(lngLen)

        ' copy the characters the pointer refers to
        If ptr <> 0 Then
            strBuff = Marshal.PtrToStringAnsi(New IntPtr(ptr), lngLen)
        End If

        fStringFromPointer = strBuff

    End Function

    ''' <summary>
    ''' Writes the ANSI bytes of strValue starting at index 0, then one zero byte. For example,
    ''' "ab" gives 2 bytes at indexes 0 and 1 and a 0 at index 2. The array must hold at least the
    ''' byte count + 1 elements. An empty string writes only the 0 at index 0.
    ''' </summary>
    Private Sub pCopyStringToArray(ByRef bytArray() As Byte, _
                                    ByRef strValue As String)

        ' ------------------------------------------
        ' Name: pCopyStringToArray()
        ' Purpose: Copy a string value into a byte
        '          array
        ' Parameters:
        '   bytArray() - PARAM - Target byte array
        '   strValue - PARAM - String to fill array
        ' ------------------------------------------
        '
        Dim lngIndex As Integer

        Dim bytString() As Byte
        ' convert string to array of encoded bytes
        bytString = System.Text.Encoding.Default.GetBytes(strValue)

        ' After the loop, lngIndex equals the byte count, so the terminator lands just past the
        ' last copied byte.
        For lngIndex = LBound(bytString) To UBound(bytString)
            ' step through new array copying each byte
            bytArray(lngIndex) = bytString(lngIndex)
        Next

        ' NULL terminate the string
        bytArray(lngIndex) = 0

    End Sub


    ''' <summary>
    ''' OutputPath takes priority; otherwise the folder of CabName is used. OutputFile takes
    ''' priority over the entry name. For example, with CabName "C:\in\x.cab" and no options, entry
    ''' "a.txt" becomes fFixPath("C:\in\") &amp; "a.txt".
    ''' </summary>
    Private Function fCalcOutputFile(ByRef strFileFound As String) As String

        Dim strPath As String
        Dim strFile As String

        ' Calculates output path to use.
        If Len(mstrOutputPath) > 0 Then
            strPath = mstrOutputPath
        Else
            ' No path specified, default to the cab path if
            ' we can't get it from the found file.
            strPath = fGetPath(CabName)
        End If

        ' Calculates output filename to use.
        If Len(mstrOutputFile) > 0 Then
            strFile = mstrOutputFile
        Else
            ' Use the same file name as in the cabinet.
            ' Return the absolute path to set the target file to
            strFile = strFileFound
        End If
        fCalcOutputFile = Cabinet.fFixPath(strPath) & strFile
    End Function

    ''' <summary>
    ''' Keeps an entry name below the output folder. A colon anywhere rejects drive letters such as
    ''' "C:x". A leading "\\" or "//" rejects network shares. Any segment made only of dots and
    ''' spaces that contains ".." is rejected, so "a\..\b" and "a\ ..\b" fail while "a..b\c" passes.
    ''' A null name returns False, and an empty name returns True.
    ''' </summary>
    Private Function fIsRelativeEntry(ByVal strName As String) As Boolean

        ' An entry name must stay below the output folder: no drive,
        ' no network share and no parent folder segments.
        If strName Is Nothing Then Return False
        If strName.IndexOf(":"c) >= 0 Then Return False
        If strName.StartsWith("\\") OrElse strName.StartsWith("//") Then Return False

        ' Both separators are split because either one can appear in a cabinet entry name. A rule
        ' that checked only "\" would let "a/../b" through.
        For Each strPart As String In strName.Split("\"c, "/"c)
            If strPart.Contains("..") AndAlso strPart.Trim(" "c, "."c).Length = 0 Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Returns the text up to and including the last backslash. "C:\in\x.cab" gives "C:\in\", and a
    ''' name without a backslash gives "".
    ''' </summary>
    Private Function fGetPath(ByRef strFile As String) As String

        ' find the last backslash
        Dim lngI As Integer

        lngI = InStrRev(strFile, "\")

        If lngI > 0 Then
            fGetPath = Left(strFile, lngI)
        Else
            ' No path found.
            fGetPath = ""
        End If

    End Function

    Private Function fQuoteArg(ByVal strArg As String) As String
        ' Wraps one command-line argument in quotes; trailing backslashes are
        ' doubled so the closing quote keeps its meaning.
        Dim strTrim As String = strArg.TrimEnd("\"c)
        Return """" & strArg & New String("\"c, strArg.Length - strTrim.Length) & """"
    End Function

#End Region

#Region "Error Raising Functions"
    '=================================================
    '  ERROR RAISING FUNCTIONS
    '  The following private methods are used
    '  to centralize error handling. This improves
    '  the flow of the public methods of the objects.
    '=================================================

    Private Function fErrToText(ByVal lngErr As Integer) As String
        ' ------------------------------------------
        ' Name: fErrToText()
        ' Purpose: Takes DLL error codes and returns
        '          text descriptions of the error.
        ' Parameters:
        '   lngErr - PARAM - Error code to retrieve
        ' ------------------------------------------
        '
        'tp-usefullerrorhandling st- http://msdn.microsoft.com/en-us/library/windows/desktop/ms681381%28v=VS.85%29.aspx
        'tp-usefullerrorhandling ed
        Select Case lngErr
            Case 2  'File Not Found
                fErrToText = "The system cannot find the file specified."
            Case 3 ' dir not there
                fErrToText = "The system cannot find the path specified."

            Case 4 'Too Many files in dir
                fErrToText = "The system cannot open the file."

            Case 5 ' Could not write to dir
                fErrToText = "Access is denied."

            Case 8 'not enough memory
                fErrToText = "Not enough storage is available to process this command."

            Case 13 'Invalid Data
                fErrToText = "Invalid data."

            Case 14 'Not enough Storage'
                fErrToText = "Not enough storage is available to complete this operation."

            Case 15 ' Error Related to Drive Letter Specified in the input directory
                fErrToText = "The system cannot find the drive specified."

            Case 19
                fErrToText = "The media is write protected."

            Case 20 ' Device Not available
                fErrToText = "The system cannot find the device specified."

            Case 21  'Device not Ready , no disk...
                fErrToText = "The device is not ready."

            Case 23 ' Corrupted file
                fErrToText = "Data error (cyclic redundancy check)."

            Case 25 'Track ot Found on media

                fErrToText = "The drive cannot locate a specific area or track on the disk."

            Case 26 ' Cannot find Sector on media

                fErrToText = "The specified disk or diskette cannot be accessed."

            Case 27 'Cannot locate the sector

                fErrToText = "The drive cannot find the sector requested."
            Case 29  'USB Drive Removed while Writing  
                fErrToText = "The system cannot write to the specified device."
            Case 30
                fErrToText = "The system cannot read from the specified device."
            Case 31
                fErrToText = "A device attached to the system is not functioning."

            Case 32  'File Being used
                fErrToText = "The process cannot access the file because it is being used by another process."

            Case 33 ' File Locked
                fErrToText = "The process cannot access the file because another process has locked a portion of the file."

            Case 39   ' No space On device
                fErrToText = "The disk is full."

            Case 82  'Directory exists
                'with errors
                fErrToText = "The directory or file cannot be created."

            Case 111  ' File name is to long
                fErrToText = "The file name is too long."

            Case 112
                fErrToText = "There is not enough space on the disk."


            Case 123   'Invalid file Name Chars

                fErrToText = "The filename, directory name, or volume label syntax is incorrect."

            Case Else
                fErrToText = conErrUnknown

        End Select

    End Function

    ''' <summary>
    ''' Only conErrBase has its own text; every other value gives conErrUnknown.
    ''' </summary>
    Private Function fGetError(ByRef lngErr As Integer) As String

        Select Case lngErr
            Case conErrBase
                fGetError = conErrNoCabFile

            Case Else
                fGetError = conErrUnknown

        End Select
    End Function

#End Region

#Region "XML Utility Functions"

    ''' <summary>
    ''' The element value is inserted as given; the attribute value is escaped. An attribute is
    ''' written as name = 'value'; for example,
    ''' ("x","CABFILE","CABFILENAME","a.cab") gives "&lt;CABFILE CABFILENAME =
    ''' 'a.cab'&gt;x&lt;/CABFILE&gt;".
    ''' </summary>
    Private Function fBuildXMLElement(ByRef strValue As String, _
                        ByRef strTag As String, _
                        Optional ByRef strAttributeName As String = "", _
                        Optional ByRef strAttributeValue As String = "") As String

        ' Purpose:  Builds a closed XML element
        ' Input:    strVal - string to be contained in the XML
        '           element
        '           strTag - XML tag for the element
        '           strAttributeName, strAttributeValue - optional attribute
        ' Output:   The XML element as a string
        '


        fBuildXMLElement = "<" & strTag

        If Len(strAttributeName) > 0 Then
            fBuildXMLElement = fBuildXMLElement & " " & _
                               strAttributeName & " = '" & _
                               System.Security.SecurityElement.Escape(strAttributeValue) & "'"
        End If

        fBuildXMLElement = fBuildXMLElement & ">" & _
                                strValue & "</" & _
                                                 strTag & ">"



    End Function

#End Region

    'public client site nice to see
    Public GetCabFile As String
    Public CabFilesDestPath As String
    ' actual action
    Dim actionExtract As Integer

End Class
