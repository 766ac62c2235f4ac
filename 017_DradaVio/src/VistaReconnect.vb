' Restores remembered network drive mappings whose drives cannot be reached, but only when
' VersionWindows reports Windows Vista, 7 or 8. That check also passes for the other NT 6.x and
' newer versions, which VersionWindows labels as Vista. VersionWindowsNetDrives opens an
' enumeration of remembered connections and reads one batch of NETRESOURCE records into a
' GlobalAlloc buffer. It copies each record out with RtlMoveMemory and turns the record's name
' pointers into strings with PointerToString. For every record whose local name is a drive letter
' that Dir cannot list, it calls MapNetDriveA with the remote path and the drive. MapNetDriveA
' reconnects through WNetAddConnection3. The buffer and the enumeration handle are released after
' the loop.
Option Compare Text
Module VistaReconnect

    ' Les codes d'erreur :
    '    1204 ERROR_BAD_NET_NAME         Nom d'unité réseau invalide
    '       6 ERROR_INVALID_HANDLE       Handle invalide
    '     200 ERROR_ALREADY_ASSIGNED     Unité déjà connectée
    '      97 ERROR_CANCELLED            Opération annulée

    Public Structure NETRESOURCE
        ''' <summary>
        ''' Mirrors the native record as eight 4-byte fields, so Len gives 32 and consecutive
        ''' records in the enumeration buffer are 32 bytes apart. The four name fields hold raw
        ''' addresses that PointerToString reads, and an Integer can hold only a 32-bit address.
        ''' </summary>
        Public dwScope As Integer
        Public dwType As Integer
        Public dwDisplayType As Integer
        Public dwUsage As Integer
        Public lpLocalName As Integer
        Public lpRemoteName As Integer
        Public lpComment As Integer
        Public lpProvider As Integer
    End Structure
    ' -----------------------------------------------------------------------------
    ' Window's Platform/OS version constants
    ' -----------------------------------------------------------------------------
    Const VER_PLATFORM_WIN32s          As Short = 0
    Const VER_PLATFORM_WIN32_WINDOWS   As Short = 1
    Const VER_PLATFORM_WIN32_NT        As Short = 2

    ''' <summary>
    ''' Extended layout that adds service pack, suite and product fields after the 128-character
    ''' text.
    ''' </summary>
    Private Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        ''' <summary>
        ''' Marshalled inline as exactly 128 characters, which VersionWindows fills with spaces
        ''' before the call.
        ''' </summary>
        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)> Public szCSDVersion() As Char
        Dim wServicePackMajor As Short
        Dim wServicePackMinor As Short
        Dim wSuiteMask As Short
        Dim wProductType As Byte
        Dim wReserved As Byte
    End Structure

    Private Declare Function GetVersionExA Lib "kernel32" (ByRef lpVersionInformation As OSVERSIONINFO) As Short

    Public Declare Function WNetOpenEnum Lib "mpr.dll" Alias "WNetOpenEnumA" (ByVal dwScope As Integer, ByVal dwType As Integer, ByVal dwUsage As Integer, ByRef lpNetResource As NETRESOURCE, ByRef lphEnum As Integer) As Integer
    Public Declare Function WNetEnumResource Lib "mpr.dll" Alias "WNetEnumResourceA" (ByVal hEnum As Integer, ByRef lpcCount As Integer, ByVal lpBuffer As Integer, ByRef lpBufferSize As Integer) As Integer
    Public Declare Function WNetCloseEnum Lib "mpr.dll" (ByVal hEnum As Integer) As Integer
    Private Declare Function GlobalAlloc Lib "kernel32" (ByVal wFlags As Integer, ByVal dwBytes As Integer) As Integer
    Private Declare Function GlobalFree Lib "kernel32" (ByVal hMem As Integer) As Integer
    Private Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvDest As NETRESOURCE, ByVal hpvSource As Integer, ByVal cbCopy As Integer)
    Private Declare Function CopyPointer2String Lib "kernel32" Alias "lstrcpyA" (ByVal NewString As String, ByVal OldString As Integer) As Integer

    Const GMEM_FIXED As Integer = &H0
    Const GMEM_ZEROINIT As Integer = &H40
    Const GPTR As Boolean = True

    Public Const RESOURCE_CONNECTED    As Integer = 1
    Public Const RESOURCE_GLOBALNET    As Integer = 2
    Public Const RESOURCE_REMEMBERED   As Integer = 3

    Public Const RESOURCETYPE_ANY      As Integer = 0
    Public Const RESOURCETYPE_DISK     As Integer = 1
    Public Const RESOURCETYPE_PRINT    As Integer = 2
    Public Const RESOURCETYPE_UNKNOWN  As Integer = &HFFFF

    Public Const RESOURCEUSAGE_CONNECTABLE As Integer = &H1
    Public Const RESOURCEUSAGE_CONTAINER   As Integer = &H2
    Public Const RESOURCEUSAGE_RESERVED    As Integer = Integer.MinValue '  /* high bit on */

    ' Network Types:
    Public Enum mcNetType
        mcAny = RESOURCETYPE_ANY      '/* All types.          */
        mcDisk = RESOURCETYPE_DISK    '/* API sets default.   */
        mcPrint = RESOURCETYPE_PRINT  '/* Call sets type.     */
    End Enum
    ' Network Resource Structure
    Public Structure mcNetResource
        ''' <summary>
        ''' Same field order as NETRESOURCE but with String fields. The Declare marshals these as
        ''' ANSI string pointers, so WNetAddConnection3 receives the names directly.
        ''' </summary>
        Public mcScope As Integer
        Public mcType As Integer
        Public mcDisplayType As Integer
        Public mcUsage As Integer
        Public mcLocalName As String
        Public mcRemoteName As String
        Public mcComment As String
        Public mcProvider As String
    End Structure
    ' API calls needed, Map Network Drive, and Show Connections
    Private Declare Function WNetAddConnection3 Lib "mpr.dll" Alias "WNetAddConnection3A" (ByVal hwnd As Integer, ByRef lpNetResource As mcNetResource, ByVal lpPassword As String, ByVal lpUserName As String, ByVal vFlags As Integer) As Integer
    Public Const CONNECT_UPDATE_PROFILE As Integer = &H1

    Public Const RESOURCEDISPLAYTYPE_SHARE As Integer = 3

    Public Sub VistaReconnectNetDrives()
        ' Errors are resumed throughout, so a failing call or conversion moves on to the next
        ' statement instead of stopping the reconnection pass.
        On Error Resume Next
        ' La sous-routine teste si la version de Windows est >= à Windows Vista
        Dim hEnum As Integer
        Dim buffer As Integer
        Dim nr As NETRESOURCE
        Dim cntr As Integer
        Dim BufferSize, Count As Integer
        Dim res As Integer
        Dim MyP As Integer

        Dim sVista As String = UCase(VersionWindows())
        ' Only the start of the upper-cased label is compared, so "Windows 7 Service Pack 1.0"
        ' still matches. Any other label returns at once.
        If Left(sVista, 13) = "WINDOWS VISTA" Or Left(sVista, 9) = "WINDOWS 7" Or Left(sVista, 9) = "WINDOWS 8" Then
        Else
            Exit Sub
        End If

        nr.dwUsage = RESOURCEUSAGE_CONTAINER
        nr.lpRemoteName = 0

        ' A Count of -1 asks WNetEnumResource for as many entries as fit in the 10000-byte buffer,
        ' and on return Count holds how many were written. There is a single call, so entries
        ' beyond this batch are not visited.
        BufferSize = 10000
        Count = -1

        res = WNetOpenEnum(RESOURCE_REMEMBERED, RESOURCETYPE_ANY, 0, nr, hEnum)

        If res = 0 Then
            ' GMEM_ZEROINIT alone includes the fixed-memory flag, which is zero. The returned
            ' handle is therefore the address the records are written to.
            buffer = GlobalAlloc(GMEM_ZEROINIT, BufferSize)
            res = WNetEnumResource(hEnum, Count, buffer, BufferSize)

            If res = 0 Then
                MyP = buffer
                ' MyP walks the array of records. Each CopyMemory copies Len(nr), 32 bytes, into
                ' nr, and the pointer then advances by the same amount.
                For cntr = 1 To Count
                    CopyMemory(nr, MyP, Len(nr))
                    MyP = MyP + Len(nr)
                    Dim s As String = PointerToString(nr.lpLocalName)
                    ' Only names like "Z:" are treated as drive letters; empty names and names
                    ' without a colon second are skipped. When Dir with the Directory attribute
                    ' returns empty for "Z:", the drive cannot be listed, and that marks it for
                    ' remapping.
                    If Len(s) >= 2 Then
                        If Mid(s, 2, 1) = ":" Then
                            If Dir(s, FileAttribute.Directory) = vbNullString Then
                                ' The result goes into Err.Number, and with errors resumed the
                                ' loop continues whatever MapNetDriveA returns.
                                Err.Number = MapNetDriveA(PointerToString(nr.lpRemoteName), PointerToString(nr.lpLocalName))
                            End If
                        End If
                    End If
                Next
            End If

            ' The buffer is freed and the handle closed only inside the successful-open branch,
            ' because hEnum exists only then.
            If buffer <> 0 Then
                GlobalFree(buffer)
            End If

            WNetCloseEnum(hEnum)
        End If
    End Sub

    Private Function PointerToString(ByRef p As Integer) As String
        ' lstrcpyA copies the ANSI text at p into a 255-character buffer of NULs, and the text is
        ' then cut at the first NUL. For example, a pointer to "Z:" gives "Z:" followed by NULs;
        ' InStr finds the NUL at 3, so Left returns 2 characters.
        Dim s As String = New String(Chr(0), 255)
        CopyPointer2String(s, p)
        PointerToString = Microsoft.VisualBasic.Left(s, InStr(s, Chr(0)) - 1)
    End Function

    Public Function VersionWindows() As String
        VersionWindows = ""
        Dim Version As OSVERSIONINFO

        ' 156 bytes is the extended layout: five Integers (20 bytes) plus 128 ANSI characters,
        ' three Shorts (6 bytes) and two Bytes (2 bytes).
        Version.dwOSVersionInfoSize = 156
        ' Fills the array to exactly the 128 characters that the marshalling size expects.
        Version.szCSDVersion = Space$(128)

        Dim result As Short = GetVersionExA(Version)

        ' The platform, then the major and minor numbers, select the label. For example, platform
        ' 2, major 6 and minor 1 give "Windows 7". Minor numbers not listed under platforms 1 and
        ' 2 leave the label empty.
        Select Case Version.dwPlatformId
            Case VER_PLATFORM_WIN32s
                VersionWindows = "Windows 3.1"
            Case VER_PLATFORM_WIN32_WINDOWS
                Select Case Version.dwMinorVersion
                    Case 0
                        VersionWindows = "Windows 95"
                    Case 10
                        ' Only the low 16 bits of the build number are compared, so build 2222 is
                        ' what separates 98SE from 98.
                        If (Version.dwBuildNumber And &HFFFF) = 2222 Then
                            VersionWindows = "Windows 98SE"
                        Else
                            VersionWindows = "Windows 98"
                        End If
                    Case 90
                        VersionWindows = "Windows Me"
                End Select
            Case VER_PLATFORM_WIN32_NT
                Select Case Version.dwMajorVersion
                    Case 3
                        VersionWindows = "Windows NT 3.51"
                    Case 4
                        VersionWindows = "Windows NT 4.0"
                    Case 5
                        Select Case Version.dwMinorVersion
                            Case 0
                                VersionWindows = "Windows 2000"
                            Case 1
                                VersionWindows = "Windows XP"
                            Case 2
                                VersionWindows = "Windows Server 2003"
                        End Select
                    Case 6
                        Select Case Version.dwMinorVersion
                            Case 0
                                VersionWindows = "Windows Vista"
                            Case 1
                                VersionWindows = "Windows 7"
                            Case 2
                                VersionWindows = "Windows 8"
                            ' Any other 6.x minor, and any major above 6, is labelled "Windows
                            ' Vista", which lets VistaReconnectNetDrives run on those versions
                            ' too.
                            Case Else
                                VersionWindows = "Windows Vista"
                        End Select
                    Case Else
                        VersionWindows = "Windows Vista"
                End Select
            Case Else
                VersionWindows = "Inconnu"
        End Select

        ' A nonzero service pack major adds a suffix; for example, 1 and 0 give "Windows 7 Service
        ' Pack 1.0". Str puts a leading space before positive numbers, and Trim removes it.
        If VersionWindows = "Inconnu" Or (Version.wServicePackMajor = 0) Then
        Else
            VersionWindows = VersionWindows + " Service Pack " & Trim(Str(Version.wServicePackMajor)) + "." + Trim(Str(Version.wServicePackMinor))
        End If
    End Function

    ''' <summary>
    ''' Returns -1 (True) when the connection is made and the nonzero WNetAddConnection3 code when
    ''' it fails. It returns 0 when the drive text is rejected before any call is made.
    ''' </summary>
    Function MapNetDriveA(ByVal vPath As String, _
                          ByVal vDrive As String, _
                          Optional ByVal vUserName As String = vbNullString, _
                          Optional ByVal vPassword As String = vbNullString, _
                          Optional ByVal vFormHwnd As Integer = 0, _
                          Optional ByRef vPermConnect As Boolean = False) As Integer


        Dim myNetRes As mcNetResource
        Dim lRtnValue As Integer
        Dim lFlags As Integer

        ' Resetting to Nothing clears every field, so the comment and provider are passed as null
        ' strings.
        myNetRes = Nothing

        lRtnValue = False

        ' Accepts one or two characters, upper-cased. A single letter must be D to Z (codes 68 to
        ' 90, so A, B and C are refused) and gets a colon appended; for example, "e" becomes "E:".
        ' Two characters must be a letter A to Z followed by a colon.
        If Len(vDrive) > 0 And Len(vDrive) < 3 Then
            vDrive = UCase$(vDrive)
            If Len(vDrive) = 1 Then
                If Asc(vDrive) > 67 And Asc(vDrive) < 91 Then
                    lRtnValue = True
                    vDrive = vDrive & ":"
                End If
            Else
                If Asc(Left$(vDrive, 1)) > 64 And Asc(Left$(vDrive, 1)) < 91 And Microsoft.VisualBasic.Right$(vDrive, 1) = ":" Then
                    lRtnValue = True
                End If
            End If
        Else
            GoTo Finished
        End If

        If lRtnValue Then

            myNetRes.mcLocalName = vDrive

            myNetRes.mcRemoteName = vPath

            myNetRes.mcType = RESOURCETYPE_DISK
            myNetRes.mcScope = RESOURCE_GLOBALNET
            myNetRes.mcDisplayType = RESOURCEDISPLAYTYPE_SHARE
            myNetRes.mcUsage = RESOURCEUSAGE_CONNECTABLE

            ' CONNECT_UPDATE_PROFILE makes the mapping remembered; without it the flags stay 0,
            ' which is how VistaReconnectNetDrives calls this function.
            If vPermConnect Then
                lFlags = CONNECT_UPDATE_PROFILE
            End If

            MapNetDriveA = WNetAddConnection3(vFormHwnd, myNetRes, vPassword, vUserName, lFlags)

            ' A success code of 0 is replaced by lRtnValue, which is True on this path, so the
            ' caller sees -1.
            If MapNetDriveA = 0 Then
                MapNetDriveA = lRtnValue
            End If
        End If
Finished:
        Exit Function

    End Function


End Module
