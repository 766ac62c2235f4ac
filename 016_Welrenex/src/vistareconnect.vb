''' <summary>
''' Reconnects mapped network drives from a list saved in the temp directory. Main runs only
''' win8reconnectnetdrives, which reads welrenex.txt one "drive&lt;tab&gt;remote path" line at a
''' time and calls MapNetDriveA for each drive whose root lists nothing. That list is written by
''' win8prepareNetDrives through writedriveamapper, from the WMI logical disks of drive type 4, so
''' it must have run beforehand for a reconnect to do anything. VersionWindows names the OS from
''' GetVersionExA, and VistaReconnectNetDrives uses that name to run only on Vista. All of these
''' routines share file number 1 and the same path built by GetWindowsTempDir.
''' </summary>
Module vistareconnect
    Sub Main()
        win8reconnectnetdrives()
    End Sub
    ''' <summary>
    ''' Platform IDs compared against dwPlatformId in VersionWindows.
    ''' </summary>
    Private Const VER_PLATFORM_WIN32s As Short = 0
    Private Const VER_PLATFORM_WIN32_WINDOWS As Short = 1
    Private Const VER_PLATFORM_WIN32_NT As Short = 2

    Private Structure OSVERSIONINFO

        Public dwOSVersionInfoSize As Integer

        Public dwMajorVersion As Integer

        Public dwMinorVersion As Integer

        Public dwBuildNumber As Integer

        Public dwPlatformId As Integer

        ''' <summary>
        ''' Under the ANSI GetVersionExA declare, the 128 chars marshal as 128 bytes, so the
        ''' structure totals 5×4 + 128 + 3×2 + 2×1 = 156 bytes, the size VersionWindows writes into
        ''' dwOSVersionInfoSize.
        ''' </summary>
        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)> Public szCSDVersion() As Char

        Public wServicePackMajor As Short

        Public wServicePackMinor As Short

        Public wSuiteMask As Short

        Public wProductType As Byte

        Public wReserved As Byte

    End Structure


    ''' <summary>
    ''' Writes one line, drive, then a tab, then path, to file number 1. The caller must already
    ''' have opened file 1 for output. The untyped ByRef parameters are Object.
    ''' </summary>
    Sub writedriveamapper(ByRef path, ByRef drive)
        PrintLine(1, drive & vbTab & path)
    End Sub

    ''' <summary>
    ''' Runs only when VersionWindows starts with "WINDOWS VISTA" after UCase, which covers NT 6.0
    ''' and 6.1 with or without a service pack suffix. It opens welrenex.txt for output and
    ''' enumerates the remembered disk connections.
    ''' </summary>
    Public Sub VistaReconnectNetDrives()

        Dim hEnumU, dwRetValU As Integer

        Dim NetR As New NETRESOURCE

        ' Any failing call is skipped and the next statement runs, so FileClose(1) is still
        ' reached after an error.
        On Error Resume Next

        'os Windows 
        If Left(UCase(VersionWindows), 13) = "WINDOWS VISTA" Then
        Else
            Exit Sub
        End If


        Dim bufferU As Integer

        Dim resourceU(0 To 255) As NETRESOURCE
        ' OpenMode.Output creates or truncates the same file that win8reconnectnetdrives later
        ' reads.
        FileOpen(1, GetWindowsTempDir & "welrenex.txt", OpenMode.Output)
        With NetR
            .dwUsage = RESOURCEUSAGE_CONTAINER
            .lpRemoteName = 0
        End With
        Dim dwBufferSize, dwEntries As Integer
        ' NETRESOURCE has eight Integer fields, 32 bytes, so this is 256 × 32 = 8192 bytes.
        dwBufferSize = (UBound(resourceU) + 1) * System.Runtime.InteropServices.Marshal.SizeOf(GetType(NETRESOURCE))
        ' A count of -1 asks WNetEnumResource for as many entries as fit in the buffer.
        dwEntries = -1
        dwRetValU = WNetOpenEnum(RESOURCE_REMEMBERED, _
             RESOURCETYPE_DISK, 0, NetR, hEnumU)

        If dwRetValU = 0 Then
            ' GPTR requests fixed, zero-filled memory; the block is released below whenever the
            ' allocation returned a nonzero address.
            bufferU = GlobalAlloc(GPTR, dwBufferSize)
            dwRetValU = WNetEnumResource(hEnumU, dwEntries, _
                resourceU(0), dwBufferSize)
            If dwRetValU = 0 Then
            Else

            End If

            If bufferU Then
                GlobalFree(bufferU)
            End If

            ' The enumeration handle is closed whenever WNetOpenEnum succeeded, whatever
            ' WNetEnumResource returned.
            WNetCloseEnum(hEnumU)
        Else
        End If

        FileClose(1)
    End Sub


    ''' <summary>
    ''' One drive letter with the remote path it maps to.
    ''' </summary>
    Public Structure disquereseauousubst
        Dim drive As String
        Dim chemin As String
    End Structure
    Public Enum mcNetType
        mcAny = &H0
        mcDisk = &H1
        mcPrint = &H2
    End Enum

    ''' <summary>
    ''' Same field order as the Win32 NETRESOURCE. The WNetAddConnection3A declare marshals the
    ''' String fields as ANSI string pointers.
    ''' </summary>
    Public Structure mcNetResource
        Dim mcScope As Integer
        Dim mcType As Integer
        Dim mcDisplayType As Integer
        Dim mcUsage As Integer
        Dim mcLocalName As String
        Dim mcRemoteName As String
        Dim mcComment As String
        Dim mcProvider As String
    End Structure
    ''' <summary>
    ''' Collects the WMI win32_logicaldisk entries whose DriveType is 4 and rewrites welrenex.txt
    ''' with one line per drive. Within a disk's properties, DeviceID starts a new entry and
    ''' ProviderName fills the path of the entry most recently started.
    ''' </summary>
    Public Sub win8prepareNetDrives()
        Dim driveaetablirnets(100) As disquereseauousubst
        Dim nbdisquereseauousubst As Integer = -1

        On Error Resume Next
        Dim allDrives() As System.IO.DriveInfo = System.IO.DriveInfo.GetDrives()
        Dim SearchResult As System.Management.ManagementObject
        Dim s As String
        For Each SearchResult In New System.Management.ManagementObjectSearcher( _
    "select * from win32_logicaldisk").Get()
            s = SearchResult.Item("Drivetype")
            ' Val turns the DriveType text into a number for the comparison with 4.
            If Val(s) = 4 Then
                For Each mdata In SearchResult.Properties
                    Dim valeur As String
                    If IsNothing(mdata.Value) Then
                        ' viden sla c'est un dvd rom vide ou un lecteur de disquette vide'
                        ' il faut le sauter'
                    Else
                        valeur = mdata.Name + " : " + mdata.Value.ToString
                        If mdata.Name = "DeviceID" Then
                            nbdisquereseauousubst = nbdisquereseauousubst + 1
                            ' The array is resized to exactly the entries found so far, so the
                            ' initial 101 slots shrink to 1 on the first drive.
                            ReDim Preserve driveaetablirnets(nbdisquereseauousubst)
                            driveaetablirnets(nbdisquereseauousubst).drive = mdata.Value.ToString
                        End If
                        If mdata.Name = "ProviderName" Then
                            driveaetablirnets(nbdisquereseauousubst).chemin = mdata.Value.ToString
                        End If
                        valeur = valeur
                    End If
                Next
            End If
        Next
        ' The file is truncated even when no drive matched. The loop then runs from 0 to -1, which
        ' is zero times, and leaves an empty file.
        FileOpen(1, GetWindowsTempDir & "welrenex.txt", OpenMode.Output)
        For iy = 0 To nbdisquereseauousubst
            writedriveamapper(driveaetablirnets(iy).chemin, driveaetablirnets(iy).drive)
        Next

        FileClose(1)
    End Sub

    ''' <summary>
    ''' Returns at once when welrenex.txt is absent. Lines without a tab are ignored. Each line is
    ''' split at its first tab into a drive and a path.
    ''' </summary>
    Public Sub win8reconnectnetdrives()

        On Error Resume Next
        If Dir(GetWindowsTempDir & "welrenex.txt") = "" Then
            Exit Sub
        End If
        Dim lDrive As String
        Dim textline As String
        FileOpen(1, GetWindowsTempDir & "welrenex.txt", OpenMode.Input)

        Do Until EOF(1)
            textline = LineInput(1)
            If InStr(1, textline, vbTab) Then
                lDrive = Left(textline, InStr(1, textline, vbTab) - 1)
                ' For "Z:" & vbTab & "\\srv\share", Len is 14 and InStr is 3, so Right takes the
                ' last 11 characters, "\\srv\share".
                Dim path As String = Right(textline, Len(textline) - InStr(1, textline, vbTab))
                ' An empty Dir result is taken to mean the drive is not connected. A connected
                ' drive that lists nothing also gets a mapping attempt.
                If Dir(lDrive + "\*.*") = "" Then
                    Dim retour As Integer
                    ' The result is not checked, so a failed mapping does not stop the remaining
                    ' lines.
                    retour = MapNetDriveA(path, lDrive)
                End If
            End If
        Loop
        FileClose(1)

    End Sub
    ''' <summary>
    ''' The pointer fields are Integer, which matches the 32-bit layout of 8 × 4 = 32 bytes.
    ''' </summary>
    Public Structure NETRESOURCE
        Dim dwScope As Integer
        Dim dwType As Integer
        Dim dwDisplayType As Integer
        Dim dwUsage As Integer
        Dim lpLocalName As Integer
        Dim lpRemoteName As Integer
        Dim lpComment As Integer
        Dim lpProvider As Integer
    End Structure

    ''' <summary>
    ''' Copies the null-terminated ANSI string at address p into a 255-char buffer and returns the
    ''' text before the first Chr(0).
    ''' </summary>
    Private Function PointerToString(ByRef p As Integer) As String

        Dim b As String

        '-- Return a Visual Basic file path string.  p is a far pointer
        '   to a null terminated path string.

        b = New String(Chr(0), 255)
        CopyPointer2String(b, p)
        Return Left(b, InStr(b, Chr(0)) - 1)

    End Function

    ''' <summary>
    ''' Builds a name from the platform ID, major version and minor version. NT 6.0 and 6.1 both
    ''' give "Windows Vista", and 6.2 or higher gives "Windows 8". Combinations not listed leave
    ''' myType unassigned.
    ''' </summary>
    Function VersionWindows() As String
        Dim myOS As OSVERSIONINFO
        Dim myType As String
        Dim retstatut As Short
        ' 156 is the marshalled size of OSVERSIONINFO as declared, which selects the extended
        ' layout with service pack fields.
        myOS.dwOSVersionInfoSize = 156

        myOS.szCSDVersion = Space(128)
        retstatut = GetVersionExA(myOS)
        Select Case myOS.dwPlatformId

            Case VER_PLATFORM_WIN32s
                myType = "Windows 3.1"

            Case VER_PLATFORM_WIN32_WINDOWS

                Select Case myOS.dwMinorVersion
                    Case 0
                        myType = "Windows 95"
                    Case 10
                        ' Only the low 16 bits of the build number are compared; 2222 there
                        ' selects 98SE.
                        If (myOS.dwBuildNumber And &HFFFF) = 2222 Then
                            myType = "Windows 98SE"
                        Else
                            myType = "Windows 98"
                        End If
                    Case 90
                        myType = "Windows Me"
                End Select

            Case VER_PLATFORM_WIN32_NT
                Select Case myOS.dwMajorVersion
                    Case 3
                        myType = "Windows NT 3.51"
                    Case 4
                        myType = "Windows NT 4.0"
                    Case 5
                        Select Case myOS.dwMinorVersion
                            Case 0
                                myType = "Windows 2000"
                            Case 1
                                myType = "Windows XP"
                            Case 2
                                myType = "Windows Server 2003"
                        End Select
                    Case 6
                        Select Case myOS.dwMinorVersion
                            Case 0
                                myType = "Windows Vista"
                            Case 1
                                myType = "Windows Vista"
                            Case Is >= 2
                                myType = "Windows 8"
                        End Select
                End Select
            Case Else
                myType = "Inconnu"

        End Select
        ' No branch assigns "Failed", so only a nonzero service pack major number decides. For
        ' example, Vista with 2 and 0 gives "Windows Vista Service Pack 2.0".
        If myType <> "Failed" And myOS.wServicePackMajor Then
            myType = myType + " Service Pack " + Trim(Str(myOS.wServicePackMajor)) + "." + Trim(Str(myOS.wServicePackMinor))
        End If

        VersionWindows = myType

    End Function
    Private Declare Function GetVersionExA Lib "kernel32" (ByRef lpVersionInformation As OSVERSIONINFO) As Short


    ''' <summary>
    ''' Returns -1 on success, 0 when the drive text is rejected, or the nonzero code from
    ''' WNetAddConnection3. A lone letter must lie from D to Z (after "C", before "[") and has a
    ''' colon appended, so "z" becomes "Z:". A two-char value must be a letter from A to Z followed
    ''' by ":", so "C:" passes while "c" is rejected.
    ''' </summary>
    Public Function MapNetDriveA(ByVal vPath As String, _
             ByVal vDrive As String, _
             Optional ByVal vUserName As String _
                 = vbNullString, _
             Optional ByVal vPassword As String _
                 = vbNullString, _
             Optional ByVal vFormHwnd As Integer _
                 = 0, _
             Optional ByRef vPermConnect As Boolean _
                 = False _
             ) As Integer

        ' Drive MUST be in form "C:"
        ' Path can be UNC ("\\Server\Share")
        ' or mapped Drive, i.e. "Z:\"

        Dim lRetVal, lFlags As Integer
        Dim udtNetRes As mcNetResource
        lRetVal = 0

        ' Only lengths 1 and 2 are checked; anything else leaves lRetVal at 0.
        If Len(vDrive) > 0 And Len(vDrive) < 3 Then
            vDrive = UCase(vDrive)
            If Len(vDrive) = 1 Then
                If Asc(vDrive) > Asc("C") And _
                         Asc(vDrive) < Asc("[") Then
                    ' A valid drive letter, make into a tag
                    lRetVal = -1
                    vDrive = vDrive & ":"
                End If
            Else
                If Asc(Left(vDrive, 1)) > Asc("@") And _
                         Asc(Left(vDrive, 1)) < Asc("[") And _
                         Right(vDrive, 1) = ":" Then
                    ' A valid drive letter and a "C:" style tag
                    lRetVal = -1
                End If
            End If
        End If
        If lRetVal Then
            With udtNetRes
                .mcLocalName = vDrive
                .mcRemoteName = vPath
                .mcType = RESOURCETYPE_DISK
                .mcScope = RESOURCE_GLOBALNET
                .mcDisplayType = RESOURCEDISPLAYTYPE_SHARE
                .mcUsage = RESOURCEUSAGE_CONNECTABLE
            End With
            ' CONNECT_UPDATE_PROFILE makes the mapping persistent. Otherwise lFlags stays 0 and
            ' the connection is not remembered.
            If vPermConnect Then
                lFlags = CONNECT_UPDATE_PROFILE
            End If
            lRetVal = WNetAddConnection3(vFormHwnd, _
                 udtNetRes, vPassword, _
                 vUserName, lFlags)
            ' A nonzero Win32 error code is returned unchanged, so callers can tell it apart from
            ' -1 and 0.
            If lRetVal = 0 Then
                ' return True
                lRetVal = -1
            End If
        End If

        '-1 = True, 0 = False
        MapNetDriveA = lRetVal
    End Function

    ''' <summary>
    ''' ANSI entry points with Integer handles and pointers, matching a 32-bit process.
    ''' </summary>
    Declare Function WNetOpenEnum Lib "mpr.dll" _
       Alias "WNetOpenEnumA" _
       (ByVal dwScope As Integer, _
        ByVal dwType As Integer, _
        ByVal dwUsage As Integer, _
        ByRef lpNetResource As NETRESOURCE, _
        ByRef lphEnum As Integer) _
       As Integer

    Declare Function WNetEnumResource Lib "mpr.dll" _
       Alias "WNetEnumResourceA" _
       (ByVal hEnum As Integer, _
        ByRef lpcCount As Integer, _
        ByRef lpBuffer As NETRESOURCE, _
        ByRef lpBufferSize As Integer) _
       As Integer

    Declare Function WNetCloseEnum Lib "mpr.dll" _
       (ByVal hEnum As Integer) _
       As Integer
    Private Declare Function WNetAddConnection3 Lib "mpr.dll" _
   Alias "WNetAddConnection3A" _
   (ByVal hwnd As Integer, _
    ByRef lpNetResource As mcNetResource, _
    ByVal lpPassword As String, _
    ByVal lpUserName As String, _
    ByVal vFlags As Integer) _
   As Integer
    Private Declare Function GlobalAlloc Lib "kernel32" _
      (ByVal wFlags As Integer, _
      ByVal dwBytes As Integer) As Integer
    Private Declare Function GlobalFree Lib "kernel32" _
         (ByVal hMem As Integer) As Integer
    Private Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" _
(ByRef hpvDest As NETRESOURCE, _
ByRef hpvSource As String, _
ByVal cbCopy As Integer)

    ''' <summary>
    ''' lstrcpyA copies from the address in OldString into the buffer passed as NewString.
    ''' </summary>
    Private Declare Function CopyPointer2String Lib "kernel32" Alias "lstrcpyA" (ByVal NewString As String,
ByVal OldString As Integer) As Integer
    Public Const RESOURCE_CONNECTED = &H1
    Public Const RESOURCE_GLOBALNET = &H2
    Public Const RESOURCE_REMEMBERED = &H3


    Public Const RESOURCETYPE_ANY = &H0
    Public Const RESOURCETYPE_DISK = &H1
    Public Const RESOURCETYPE_PRINT = &H2
    Public Const RESOURCETYPE_UNKNOWN = &HFFFF

    Public Const RESOURCEUSAGE_CONNECTABLE = &H1
    Public Const RESOURCEUSAGE_CONTAINER = &H2
    Public Const RESOURCEUSAGE_RESERVED = &H80000000

    Private Const GMEM_FIXED = &H0
    Private Const GMEM_ZEROINIT = &H40
    ''' <summary>
    ''' Combines to &amp;H40.
    ''' </summary>
    Private Const GPTR As Integer = GMEM_FIXED Or GMEM_ZEROINIT

    Public Declare Function GetTempPath Lib "kernel32" Alias "GetTempPathA" (ByVal nBufferLength As Integer,
   ByVal lpBuffer As String) As Integer
    ''' <summary>
    ''' If GetTempPath returns 0, the result stays Nothing and then becomes "\", so the list file
    ''' lands in the root of the current drive.
    ''' </summary>
    Public Function GetWindowsTempDir() As String
        ' return the temporary directory, ending with a backslash
        Dim sBuffer As String = Space(1000)
        Dim lResult As Integer

        ' GetTempPath writes a null-terminated path into the 1000-char buffer, and
        ' StringFromBuffer cuts it at the null.
        lResult = GetTempPath(1000, sBuffer)
        If lResult <> 0 Then
            GetWindowsTempDir = StringFromBuffer(sBuffer)
        End If
        If Right$(GetWindowsTempDir, 1) <> "\" Then GetWindowsTempDir += "\"
    End Function
    ''' <summary>
    ''' Returns the text before the first Chr(0). For "X" &amp; Chr(0) &amp; "  " it returns "X",
    ''' and a buffer with no Chr(0) comes back whole.
    ''' </summary>
    Public Function StringFromBuffer(ByRef buffer As String) As String

        Dim length As Integer
        length = InStr(buffer, Chr(0))
        If length > 0 Then
            StringFromBuffer = Left$(buffer, length - 1)
        Else
            StringFromBuffer = buffer
        End If

    End Function

    ''' <summary>
    ''' Display type passed in the mcNetResource that MapNetDriveA builds.
    ''' </summary>
    Public Const RESOURCEDISPLAYTYPE_SHARE = 3
    Public Const CONNECT_UPDATE_PROFILE = &H1

End Module
