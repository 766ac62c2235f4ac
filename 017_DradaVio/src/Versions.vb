Option Compare Text
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Runtime.InteropServices
Module Versions

    Public Declare Function CreateFile Lib "Kernel32" Alias "CreateFileA" (ByVal lpFilename As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
    Public Declare Function FileTimeToLocalFileTime Lib "Kernel32" (ByRef lpFileTime As FileTime, ByRef lpLocalFileTime As FileTime) As Integer
    Public Declare Function LocalFileTimeToFileTime Lib "Kernel32" (ByRef lpFileTime As FileTime, ByRef lpLocalFileTime As FileTime) As Integer

    Public Const GENERIC_WRITE As Integer = &H40000000
    Public Const GENERIC_READ As Integer = &H80000000
    Public Const OPEN_EXISTING As Integer = 3
    Public Const FILE_ATTRIBUTE_NORMAL As Integer = &H80
    Public Const FILE_SHARE_READ As Integer = 1
    Public Const FILE_SHARE_WRITE As Integer = 2

    Public Declare Function GetFileVersionInfoSize Lib "version.dll" Alias "GetFileVersionInfoSizeA" (ByVal strFilename As String, ByRef lVerHandle As Integer) As Integer
    Public Declare Function GetFileVersionInfo Lib "version.dll" Alias "GetFileVersionInfoA" (ByVal strFilename As String, ByVal lVerHandle As Integer, ByVal lcbSize As Integer, ByRef lpvData As Byte) As Integer
    Public Declare Function VerQueryValue Lib "version.dll" Alias "VerQueryValueA" (ByRef lpvVerData As Byte, ByVal lpszSubBlock As String, ByRef lplpBuf As Integer, ByRef lpcb As Integer) As Integer
    Public Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" (ByRef pDest As VERINFO, ByRef pSource As Integer, ByVal ByteLen As Integer)
    Public Declare Function GetFileTime Lib "Kernel32" (ByVal hFile As Integer, ByRef lpCreationTime As FileTime, ByRef lpLastAccessTime As FileTime, ByRef lpLastWriteTime As FileTime) As Integer
    Public Declare Function CloseHandle Lib "Kernel32" (ByVal hObject As Integer) As Integer
    Public Declare Function FileTimeToSystemTime Lib "Kernel32" (ByRef lpFileTime As FileTime, ByRef lpSystemTime As SYSTEMTIME) As Integer

    ''' <summary>
    ''' Each 32-bit version number is split into two Shorts with the higher-numbered part first,
    ''' because a little-endian word stores its low 16 bits first.
    ''' </summary>
    Public Structure VERINFO
        <VBFixedArray(8)> Dim Ignore() As Byte
        Dim FileVerPart2 As Short
        Dim FileVerPart1 As Short
        Dim FileVerPart4 As Short
        Dim FileVerPart3 As Short
        Dim ProductVerPart2 As Short
        Dim ProductVerPart1 As Short
        Dim ProductVerPart4 As Short
        Dim ProductVerPart3 As Short
        Dim FileFlagsMask As Integer
        Dim FileFlags As Integer
        Dim FileOS As Integer
        Dim FileType As Integer
        Dim FileSubtype As Integer
        <VBFixedArray(8)> Dim Ignored() As Byte

        ''' <summary>
        ''' ReDim with an upper bound of 8 gives each array nine elements, indexes 0 to 8. Call this
        ''' before using the structure so that neither array is Nothing.
        ''' </summary>
        Public Sub Initialize()
            ReDim Ignore(8)
            ReDim Ignored(8)
        End Sub
    End Structure

    Public Structure tVersionInfo
        Dim v1 As Integer
        Dim v2 As Integer
        Dim v3 As Integer
        Dim v4 As Integer
    End Structure

    Public Structure FileTime
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure

    Public Structure SYSTEMTIME
        Dim wYear As Short
        Dim wMonth As Short
        Dim wDayOfWeek As Short
        Dim wDay As Short
        Dim wHour As Short
        Dim wMinute As Short
        Dim wSecond As Short
        Dim wMilliseconds As Short
    End Structure

    Public Structure tDateInfo
        Dim CreationTime As Date
        Dim AccessTime As Date
        Dim ModifiedTime As Date
    End Structure

    Public Function DateInfo(ByRef sFile As String) As tDateInfo
        ' All three dates start at the OLE Automation zero date. A missing file, a failed open or
        ' a failed GetFileTime therefore returns that value.
        DateInfo.AccessTime = Date.FromOADate(0)
        DateInfo.ModifiedTime = Date.FromOADate(0)
        DateInfo.CreationTime = Date.FromOADate(0)
        ' Dir returns an empty string when nothing matches, so only an existing path reaches
        ' CreateFile.
        If Dir(sFile) = vbNullString Then
        Else
            Dim FileHwd As Integer
            Dim CreateTime As FileTime, AccessTime As FileTime, WriteTime As FileTime
            FileHwd = CreateFile(sFile, GENERIC_READ, FILE_SHARE_READ, 0, OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, 0)
            ' CreateFile signals failure with -1, and this positive test excludes it.
            If FileHwd > 0 Then
                Dim temp As Integer = GetFileTime(FileHwd, CreateTime, AccessTime, WriteTime)
                ' The handle is closed before the result is checked, so it is released whether
                ' GetFileTime succeeds or not.
                CloseHandle(FileHwd)
                If temp <> 0 Then
                    DateInfo.CreationTime = ConvertirInfoEnDate(CreateTime)
                    DateInfo.AccessTime = ConvertirInfoEnDate(AccessTime)
                    DateInfo.ModifiedTime = ConvertirInfoEnDate(WriteTime)
                End If
            End If
        End If
    End Function

    Public Function ConvertirInfoEnDate(ByRef f As FileTime) As Date
        ' If FileTimeToSystemTime fails, the zero date is kept.
        ConvertirInfoEnDate = Date.FromOADate(0)
        ' This converts UTC to local time into a separate FileTime, so the caller's FileTime is left as it is.
        Dim localTime As FileTime = New FileTime
        FileTimeToLocalFileTime(f, localTime)
        Dim sysTime As SYSTEMTIME = New SYSTEMTIME
        Dim temp As Integer = FileTimeToSystemTime(localTime, sysTime)
        If temp <> 0 Then
            ' Milliseconds are dropped. For example, a local time of 14:05:09.750 becomes
            ' 14:05:09.
            ConvertirInfoEnDate = New Date(sysTime.wYear, sysTime.wMonth, sysTime.wDay, sysTime.wHour, sysTime.wMinute, sysTime.wSecond)
        End If
    End Function

    Public Function VersionInfo(ByRef sFile As String) As tVersionInfo
        VersionInfo.v1 = 0
        VersionInfo.v2 = 0
        VersionInfo.v3 = 0
        VersionInfo.v4 = 0
        If sFile = vbNullString Then
        ElseIf Dir(sFile) = vbNullString Then
        Else
            Dim v As System.Diagnostics.FileVersionInfo
            v = System.Diagnostics.FileVersionInfo.GetVersionInfo(sFile)
            VersionInfo.v1 = v.FileMajorPart     'Main
            VersionInfo.v2 = v.FileMinorPart     'Second
            VersionInfo.v3 = v.FileBuildPart     'Third
            VersionInfo.v4 = v.FilePrivatePart   'Fourth
        End If
    End Function

    Public Function VersionToString(ByRef sVer As tVersionInfo) As String
        VersionToString = CStr(sVer.v1) & "." & CStr(sVer.v2) & "." & CStr(sVer.v3) & "." & CStr(sVer.v4)
    End Function

    Public Function StringToVersion(ByRef v As String) As tVersionInfo
        ' Because errors are resumed, any part that is missing or not numeric makes Mid or CInt
        ' fail, and that part keeps its 0.
        On Error Resume Next
        StringToVersion.v1 = 0
        StringToVersion.v2 = 0
        StringToVersion.v3 = 0
        StringToVersion.v4 = 0
        Dim p1 As Short, p2 As Short, p3 As Short
        p1 = InStr(1, v, ".", CompareMethod.Text)
        If p1 = 0 Then p1 = Len(v) + 1
        p2 = InStr(p1 + 1, v, ".", CompareMethod.Text)
        If p2 = 0 Then p2 = Len(v) + 1
        p3 = InStr(p2 + 1, v, ".", CompareMethod.Text)
        If p3 = 0 Then p3 = Len(v) + 1
        StringToVersion.v1 = CInt(Left(v, p1 - 1))
        StringToVersion.v2 = CInt(Mid(v, p1 + 1, (p2 - p1) - 1))
        StringToVersion.v3 = CInt(Mid(v, p2 + 1, (p3 - p2) - 1))
        StringToVersion.v4 = CInt(Mid(v, p3 + 1))
    End Function

    Public Function ComparerVersions(ByRef v1 As tVersionInfo, ByRef v2 As tVersionInfo) As String
        Dim s1 As String = VB6.Format(v1.v1, "00000") + VB6.Format(v1.v2, "00000") + VB6.Format(v1.v3, "00000") + VB6.Format(v1.v4, "00000")
        Dim s2 As String = VB6.Format(v2.v1, "00000") + VB6.Format(v2.v2, "00000") + VB6.Format(v2.v3, "00000") + VB6.Format(v2.v4, "00000")
        If s1 < s2 Then
            ComparerVersions = "<"
        ElseIf s1 > s2 Then
            ComparerVersions = ">"
        Else
            ComparerVersions = "="
        End If
    End Function

End Module
