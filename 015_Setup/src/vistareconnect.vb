Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Management
Module vistareconnect
    ' Start ASM : Declaration
    Private Const VER_PLATFORM_WIN32s As Short = 0
    Private Const VER_PLATFORM_WIN32_WINDOWS As Short = 1
    Private Const VER_PLATFORM_WIN32_NT As Short = 2

    Public Const RESOURCE_CONNECTED As Integer = &H1
    Public Const RESOURCE_GLOBALNET As Integer = &H2
    Public Const RESOURCE_REMEMBERED As Integer = &H3

    Public Const RESOURCETYPE_ANY As Integer = &H0
    Public Const RESOURCETYPE_DISK As Integer = &H1
    Public Const RESOURCETYPE_PRINT As Integer = &H2
    Public Const RESOURCETYPE_UNKNOWN As Integer = &HFFFF

    Public Const RESOURCEUSAGE_CONNECTABLE As Integer = &H1
    Public Const RESOURCEUSAGE_CONTAINER As Integer = &H2
    Public Const RESOURCEUSAGE_RESERVED As Integer = &H80000000

    Private Const GMEM_FIXED As Integer = &H0
    Private Const GMEM_ZEROINIT As Integer = &H40
    Private Const GPTR As Integer = GMEM_FIXED Or GMEM_ZEROINIT

    Public Const CONNECT_UPDATE_PROFILE As Integer = &H1
    Public Const RESOURCEDISPLAYTYPE_SHARE As Integer = &H3

    Public Enum mcNetType As Integer
        mcAny
        mcDisk
        mcPrint
    End Enum
    Public Structure disquereseauousubst
        Dim drive As String
        Dim chemin As String
    End Structure

    Private Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <VBFixedString(128), MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> Public szCSDVersion() As Char
        Dim wServicePackMajor As Short
        Dim wServicePackMinor As Short
        Dim wSuiteMask As Short
        Dim wProductType As Byte
        Dim wReserved As Byte
    End Structure

    ''' <summary>
    ''' Same field order as NETRESOURCE, but with strings that are marshalled for the ANSI
    ''' WNetAddConnection3A.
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
    ''' Writes to file number 1, so callers must have it open for Output. The line is drive, tab,
    ''' path, even though path is the first parameter. win8reconnectnetdrives splits the line on
    ''' that tab.
    ''' </summary>
    Public Sub writedriveamapper(ByRef path, ByRef drive)
        PrintLine(1, drive & vbTab & path)
    End Sub
    ''' <summary>
    ''' Maps again every network drive reported by WMI that does not answer. On Vista it then does
    ''' the same for every remembered connection. Errors are ignored throughout.
    ''' </summary>
    Public Sub VistaReconnectNetDrives()
        Dim dr As String
        Dim enum_handle As Integer
        Dim enum_buffer As Integer
        Dim NR As NETRESOURCE

        Dim result As Integer
        Dim entries_read As Integer
        Dim total_entries As Integer
        Dim i As Integer

        Dim item As Integer

        Dim drive(100) As disquereseauousubst
        Dim index As Integer
        On Error Resume Next
        Dim wmi As ManagementObject


        For Each wmi In New ManagementObjectSearcher("select * from win32_logicaldisk").Get
            Dim drivetype As String
            Dim ds As String
            drivetype = CStr(wmi("Drivetype"))
            'si ce n'est pas un disque local, un cd/dvd ou un disque amovible (clé usb)
            If Val(drivetype) <> 2 And Val(drivetype) <> 3 And Val(drivetype) <> 5 And Val(drivetype) <> 6 Then


                For Each prp In wmi.Properties
                    If Not IsNothing(prp.Value) Then

                        ds = prp.Name & " : " & prp.Value.ToString
                        If prp.Name = "DeviceID" Then
                            index = index + 1
                            ' Entries start at index 1 and slot 0 stays empty. The array grows by
                            ' one for each DeviceID.
                            ReDim Preserve drive(index)
                            drive(index).drive = prp.Value.ToString
                        End If
                        If prp.Name = "ProviderName" Then
                            ' The provider path goes to the entry of the last DeviceID seen. This
                            ' relies on DeviceID coming before ProviderName among the properties
                            ' of the same disk.
                            drive(index).chemin = prp.Value.ToString
                            MsgBox("trouvé drive : " & drive(index).drive & drive(index).chemin)
                        End If


                        ds.Clone()
                    End If

                Next
            End If

        Next

        For item = 1 To index
            dr = drive(item).drive
            If Len(dr) < 2 Then GoTo ON_NET_DRIVE
            If Mid(dr, 2, 1) <> ":" Then GoTo ON_NET_DRIVE
            MsgBox("DIR du drive : " & drive(item).drive & drive(item).chemin & " : " & Dir(dr, FileAttribute.Directory))
            ' An empty Dir result means the drive letter does not answer, so only such drives are
            ' mapped again.
            If Dir(dr, FileAttribute.Directory) = "" Then
                MsgBox("Map du drive : " & drive(item).drive & drive(item).chemin)
                Err.Number = MapNetDriveA(drive(item).chemin, drive(item).drive)
            End If
ON_NET_DRIVE:
        Next item

        On Error Resume Next
        ' "Windows Vista" is exactly 13 characters, so a service pack suffix does not change the
        ' test. VersionWindows gives this name for NT 6.0 and 6.1.
        If Left(UCase(VersionWindows), 13) <> "WINDOWS VISTA" Then Exit Sub

        ' Opening for Output creates the file or empties an existing one, including a list saved
        ' earlier by win8prepareNetDrives.
        FileOpen(1, GetWindowsTempDir() & "welrenex.txt", OpenMode.Output)

        NR.dwUsage = RESOURCEUSAGE_CONTAINER
        NR.lpRemoteName = 0

        ' The buffer is 50000 bytes, and a count of -1 asks for as many entries as fit.
        ' WNetEnumResource replaces the count with the number actually returned.
        total_entries = 50000
        entries_read = -1
        ' With RESOURCE_REMEMBERED the enumeration lists the connections stored in the user
        ' profile, whether connected or not.
        result = WNetOpenEnum(RESOURCE_REMEMBERED, RESOURCETYPE_DISK, 0, NR, enum_handle)
        If result <> 0 Then
        Else
            enum_buffer = GlobalAlloc(GPTR, total_entries)
            result = WNetEnumResource(enum_handle, entries_read, enum_buffer, total_entries)

            If result <> 0 Then
            Else
                i = enum_buffer
                For item = 1 To entries_read
                    ' Copy the data.
                    CopyMemory(NR, i, Len(NR))
                    ' NETRESOURCE holds eight 4-byte Integers, so each entry is 32 bytes and
                    ' pointers are read as 32-bit values.
                    i = i + Len(NR)
                    dr = PointerToString(NR.lpLocalName)
                    ' Only connections with a local name of the form "X:" are handled. Ones with
                    ' no drive letter are passed over.
                    If Len(dr) < 2 Then GoTo ON_NUL
                    If Mid(dr, 2, 1) <> ":" Then GoTo ON_NUL
                    If Dir(dr, FileAttribute.Directory) = "" Then
                        Err.Number = MapNetDriveA(PointerToString(NR.lpRemoteName), PointerToString(NR.lpLocalName))
                    End If
ON_NUL:
                Next
            End If

            ' The buffer is freed only if the allocation returned a nonzero address.
            If enum_buffer Then GlobalFree(enum_buffer)

            result = WNetCloseEnum(enum_handle)
        End If

        FileClose(1)
    End Sub
    ''' <summary>
    ''' Saves one drive, tab, path line per remembered drive letter to welrenex.txt in the temp
    ''' folder, replacing any previous list. It runs only when VersionWindows returns exactly
    ''' "Windows 8", since 13 characters are compared with a 9-character text.
    ''' </summary>
    Public Sub win8prepareNetDrives()
        On Error Resume Next
        If Left(UCase(VersionWindows), 13) <> "WINDOWS 8" Then Exit Sub
        FileOpen(1, GetWindowsTempDir() & "welrenex.txt", OpenMode.Output)
        Dim Result As Integer
        Dim EnumCount As Integer
        Dim TempBuffer As Integer 'Temporary Buffer

        Dim NR As NETRESOURCE '-This is the data structure that receives information from the enumeration.
        Dim EnumBuf As Integer '-Holds buffer address for enumerated drive letter and remote share path.
        Dim EnumBufSize As Integer
        Dim EnumHand As Integer
        Dim LocalName As String

        NR.dwUsage = RESOURCEUSAGE_CONTAINER
        NR.lpRemoteName = 0 '-Initializes root string (listing all computers local and remote).

        '-Set enumeration size.
        EnumBufSize = 50000 '-Buffer size.
        EnumCount = -1 '-Number of entries to return.

        '-Start enumeration.

        Result = WNetOpenEnum(RESOURCE_REMEMBERED, _
RESOURCETYPE_DISK, 0, NR, EnumHand)

        If Result = 0 Then
            '-Assign memory for enumeration buffer.
            EnumBuf = GlobalAlloc(GPTR, _
EnumBufSize)

            Result = WNetEnumResource(EnumHand, _
EnumCount, EnumBuf, EnumBufSize)

            If Result = 0 Then
                ' Position TempBuffer at the beginning of the large 
                ' buffer.
                TempBuffer = EnumBuf
                Dim i As Integer
                For i = 1 To EnumCount
                    ' Copy the data.
                    CopyMemory(NR, TempBuffer, Len(NR))
                    ' we increment by the size of the NR structure.
                    TempBuffer = TempBuffer + Len(NR)
                    ' get the string pointed by the lpLocalName pointer.

                    LocalName = PointerToString(NR.lpLocalName)
                    If Len(LocalName) < 2 Then GoTo ON_NU
                    If Mid(LocalName, 2, 1) <> ":" Then GoTo ON_NU
                    writedriveamapper(PointerToString(NR.lpRemoteName), PointerToString(NR.lpLocalName))
ON_NU:
                Next
            End If
            If EnumBuf Then
                ' Free the allocated buffer.
                GlobalFree(EnumBuf)
            End If
            ' Close the enumeration handle.
            Result = WNetCloseEnum(EnumHand)
        End If
        FileClose(1)

    End Sub
    ''' <summary>
    ''' Reads the list saved by win8prepareNetDrives and maps each drive that does not answer. With
    ''' no saved file it does nothing.
    ''' </summary>
    Public Sub win8reconnectnetdrives()
        Dim lignein As String
        Dim path As String
        Dim drive As String
        Dim retourmap As Integer
        Dim fstatus As String

        On Error Resume Next
        fstatus = Dir(GetWindowsTempDir() & "welrenex.txt")
        If fstatus = "" Then
            Exit Sub
        End If

        FileOpen(1, GetWindowsTempDir() & "welrenex.txt", OpenMode.Input)
        While EOF(1) <> True
            lignein = LineInput(1)

            ' Lines without a tab cannot be split, so they are skipped.
            If InStr(1, lignein, vbTab) = 0 Then GoTo ON_NEXT_LINE

            ' Everything before the first tab is the drive and everything after it is the share
            ' path, in the order writedriveamapper writes them. For example, "Z:<tab>\\srv\data"
            ' gives "Z:" and "\\srv\data".
            drive = Left$(lignein, InStr(1, lignein, vbTab) - 1)
            path = Right$(lignein, Len(lignein) - InStr(1, lignein, vbTab))


            ' An empty result means no volume answers at that letter. A drive that is already
            ' connected is left alone.
            If Dir(drive & "\", FileAttribute.Volume) = "" Then
                retourmap = MapNetDriveA(path, drive)
                ' MapNetDriveA returns -1 on success and 0 for a rejected drive letter, so neither
                ' is shown. Code 85 is also passed over without a message.
                If retourmap <> 0 And retourmap <> -1 And retourmap <> 85 Then
                    MsgBox("Reconnection de " & drive & " à " & path & "  " & IIf(retourmap <> 0, "Erreur : " & retourmap.ToString, ""))
                End If
            End If
ON_NEXT_LINE:
        End While
        FileClose(1)
    End Sub

    ''' <summary>
    ''' The string is copied into a 255-character buffer, and the text up to the first null is
    ''' returned.
    ''' </summary>
    Private Function PointerToString(ByRef p As Integer) As String
        Dim txt As String
        ' Allocate room for a 255 character string.

        txt = New String(vbNullChar, 255)

        ' Copy the string from the pointer into the string.

        CopyPointer2String(txt, p)

        ' Return the result up to the first 0 character.

        PointerToString = Left$(txt, InStr(txt, vbNullChar) - 1)
    End Function
    Public Function VersionWindows() As String    ' DECLARATIONS :
        Dim PlatformID As String
        Dim vps As OSVERSIONINFO
        Dim systemV As Short

        vps.dwOSVersionInfoSize = 156    ' dimesion de la structure
        vps.szCSDVersion = Space$(1 * 128)    ' initialisation de la chaine de caractères

        ' appel de la fonction
        systemV = GetVersionExA(vps)

        ' test du type de plate-forme
        Select Case vps.dwPlatformId

            ' cas de Windows 3.1
            Case VER_PLATFORM_WIN32s
                PlatformID = "Windows 3.1"

                ' cas des platees-formes 32 bits de Microsoft
            Case VER_PLATFORM_WIN32_WINDOWS

                ' sous platee-forme : détermination du type et de la version
                Select Case vps.dwMinorVersion

                            ' Identification de Windows 95
                    Case 0
                        PlatformID = "Windows 95"

                            ' Identification de Windows 98
                    Case 10
                        ' Only the low 16 bits of the build number are compared.
                        If (vps.dwBuildNumber And &HFFFF) = 2222 Then
                            PlatformID = "Windows 98SE"
                        Else
                            PlatformID = "Windows 98"
                        End If

                        ' Identification de Windows ME
                    Case 90
                        PlatformID = "Windows Me"
                End Select

                ' cas des platees-formes NT
            Case VER_PLATFORM_WIN32_NT
                ' determination de la version majeure
                Select Case vps.dwMajorVersion
                            ' version 3
                    Case 3
                        PlatformID = "Windows NT 3.51"

                            ' version 4
                    Case 4
                        PlatformID = "Windows NT 4.0"

                            ' version 5 (= 2000, XP ou 2003)
                    Case 5
                        ' sous plate-forme : détermination du type et de la version
                        Select Case vps.dwMinorVersion
                                ' Identification de Windows 2000
                            Case 0
                                PlatformID = "Windows 2000"

                                    ' Identification de Windows XP
                            Case 1
                                PlatformID = "Windows XP"

                                    ' Identification de Windows Server 2003
                            Case 2
                                PlatformID = "Windows Server 2003"
                        End Select

                    Case 6
                        Select Case vps.dwMinorVersion

                            Case 0
                                PlatformID = "Windows Vista"
                            Case 1
                                PlatformID = "Windows Vista"
                            Case Is >= 2
                                ' Every NT 6 minor version from 2 upward is reported as "Windows
                                ' 8".
                                PlatformID = "Windows 8"
                        End Select

                End Select


            Case Else
                ' non identifie
                PlatformID = "Inconnu"
        End Select
        If PlatformID <> "Failed" And vps.wServicePackMajor <> 0 Then
            ' A nonzero major service pack adds a suffix; for example, 2 and 0 give "Windows Vista
            ' Service Pack 2.0".
            PlatformID = PlatformID + " Service Pack " & Trim(Str(vps.wServicePackMajor)) & "." & Trim(Str(vps.wServicePackMinor))
        End If
        Return (PlatformID)
    End Function    ' retour du résultat de la fonction
    Public Function MapNetDriveA(ByVal vPath As String, ByVal vDrive As String, _
  Optional ByVal vUserName As String = vbNullString, _
  Optional ByVal vPassword As String = vbNullString, _
  Optional ByVal vFormHwnd As Integer = 0, _
  Optional ByRef vPermConnect As Boolean = False) As Integer
        Dim lRetValue As Integer, lResFlag As Integer, uNetR As mcNetResource

        'SET DEFAULT RETURN VALUE
        lRetValue = 0

        ' Drive text of any other length is refused at once, and the function returns 0 without
        ' connecting.
        If Len(vDrive) > 0 And Len(vDrive) < 3 Then
            'MAKE SURE DRIVE IS IN RIGHT FORMAT (EX: "X:")
            vDrive = UCase(vDrive)
            If Len(vDrive) = 1 Then 'ONLY 1 CHARACTER AS DRIVE
                ' A lone letter is accepted only from D to Z (codes 68 to 90) and then gets a
                ' colon, so "x" becomes "X:". A, B and C are refused.
                If Asc(vDrive) > 67 And Asc(vDrive) < 91 Then lRetValue = -1 : vDrive = vDrive & ":"
            Else 'TWO CHARACTERS IN DRIVE
                'FIRST CHARACTER MUST BE ASCII 65 - 90 (A - Z)
                'AND SECOND CHARACTER MUST BE A COLON
                If Asc(Left(vDrive, 1)) > 64 And Asc(Left(vDrive, 1)) < 91 _
    And Right(vDrive, 1) = ":" Then
                    lRetValue = -1
                End If
            End If


            'CONTINUE IF DRIVE IS IN PROPER FORMAT
            If lRetValue Then

                'SET RETURN VARIABLE AGAIN
                lRetValue = 0

                'SET CONNECTION FIELDS
                'drive
                uNetR.mcLocalName = vDrive

                'PATH TO SHARE
                uNetR.mcRemoteName = vPath
                uNetR.mcType = RESOURCETYPE_DISK

                uNetR.mcScope = RESOURCE_GLOBALNET
                uNetR.mcDisplayType = RESOURCEDISPLAYTYPE_SHARE

                'STATE THAT WINDOWS DECIDES WHICH PROVIDER IS USED
                uNetR.mcUsage = RESOURCEUSAGE_CONNECTABLE

                'SET PERMANENT OR DISCONNECT AT LOGOFF CONNECTION
                If vPermConnect = True Then
                    ' Without this flag lResFlag stays 0, and the mapping is not kept in the user
                    ' profile.
                    lResFlag = CONNECT_UPDATE_PROFILE
                End If

                'CONNECT NET DRIVE, THEN ASK FOR CREDENTIALS IF ACCESS IS DENIED
                lRetValue = WNetAddConnection3(vFormHwnd, uNetR, vPassword, vUserName, lResFlag)
                ' These two return codes, and only these, lead to a prompt for a user name and
                ' password and one more attempt with them. Any other code is returned as it is.
                If lRetValue = 1326 Or lRetValue = 86 Then
                    ' Cancel gives an empty string, which is sent as the credential on the retry.
                    vUserName = InputBox("Saisir le nom du USER", "Reconnection de " & vDrive & " à " & vPath, "USER")
                    vPassword = InputBox("Saisir le Password", "Reconnection de " & vDrive & " à " & vPath, "Password")
                    lRetValue = WNetAddConnection3(vFormHwnd, uNetR, vPassword, vUserName, lResFlag)
                End If

                If lRetValue = 0 Then 'SUCCESS
                    lRetValue = -1
                End If
            End If
        End If
        ' Returns -1 when the connection is made and 0 when the drive text fails the format
        ' checks. Otherwise it returns the error code from WNetAddConnection3.
        MapNetDriveA = lRetValue
    End Function
    'renvoit le repertoire temporaire windows
    Public Function GetWindowsTempDir() As String
        Dim sBuffer As String
        sBuffer = Space$(1000)
        If GetTempPath(1000, sBuffer) <> 0 Then
            GetWindowsTempDir = StringFromBuffer(sBuffer)
        End If
        ' If GetTempPath fails, the result is empty and becomes just "\".
        If Right(GetWindowsTempDir, 1) <> "\" Then GetWindowsTempDir = GetWindowsTempDir + "\"
    End Function
    'renvoit le caractère terminant une chaine constituant un buffer
    Public Function StringFromBuffer(ByRef buffer As String) As String
        ' Returns the text before the first null character. When there is none, it returns the
        ' whole buffer, trailing spaces included.
        Dim termination As Integer
        termination = InStr(buffer, vbNullChar)
        If termination > 0 Then
            StringFromBuffer = Left$(buffer, termination - 1)
        Else
            StringFromBuffer = buffer
        End If
    End Function

    ''' <summary>
    ''' Mirrors the native NETRESOURCE, with the four string fields held as raw 32-bit addresses.
    ''' The layout matches only in a 32-bit process.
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
    ' End ASM : Declaration
    ' Start ASM : Function
    Public Declare Function GetTempPath Lib "kernel32" Alias "GetTempPathA" (ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer
    Private Declare Function GetVersionExA Lib "kernel32" (ByRef lpVersionInformation As OSVERSIONINFO) As Short
    Declare Function WNetOpenEnum Lib "mpr.dll" Alias "WNetOpenEnumA" (ByVal dwScope As Integer, ByVal dwType As Integer, ByVal dwUsage As Integer, ByRef lpNetResource As NETRESOURCE, ByRef lphEnum As Integer) As Integer
    Declare Function WNetEnumResource Lib "mpr.dll" Alias "WNetEnumResourceA" (ByVal hEnum As Integer, ByRef lpcCount As Integer, ByVal lpBuffer As Integer, ByRef lpBufferSize As Integer) As Integer
    Declare Function WNetCloseEnum Lib "mpr.dll" Alias "WNetCloseEnum" (ByVal hEnum As Integer) As Integer
    Private Declare Function GlobalAlloc Lib "kernel32" Alias "GlobalAlloc" (ByVal wFlags As Integer, ByVal dwBytes As Integer) As Integer
    Private Declare Function GlobalFree Lib "kernel32" Alias "GlobalFree" (ByVal hMem As Integer) As Integer
    Private Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvDest As NETRESOURCE, ByVal hpvSource As Integer, ByVal cbCopy As Integer)
    Private Declare Function CopyPointer2String Lib "kernel32" Alias "lstrcpyA" (ByVal NewString As String, ByVal OldString As Integer) As Integer
    Private Declare Function WNetAddConnection3 Lib "mpr.dll" Alias "WNetAddConnection3A" (ByVal hwnd As Integer, ByRef lpNetResource As mcNetResource, ByVal lpPassword As String, ByVal lpUserName As String, ByVal vFlags As Integer) As Integer
    ' End ASM : Function
End Module
