Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

Namespace My
    ' My.Computer.Info.OSPlatform et OSVersion tels que Windows les donne (GetVersionEx de kernel32) :
    ' Mono répond par sa plate-forme (Unix) et la version du noyau, que le choix de la sauvegarde de
    ' frmSauvegarde_Load (robocopy, zip, ntbackup) ne connaît pas.
    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property Info As InfoSysteme
            Get
                Return New InfoSysteme()
            End Get
        End Property
    End Class

    Friend Class InfoSysteme
        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
        Private Structure OSVERSIONINFO
            Dim dwOSVersionInfoSize As Integer
            Dim dwMajorVersion As Integer
            Dim dwMinorVersion As Integer
            Dim dwBuildNumber As Integer
            Dim dwPlatformId As Integer
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=128)> Dim szCSDVersion As String
        End Structure
        Private Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" (ByRef lpVersionInformation As OSVERSIONINFO) As Integer

        Private v As OSVERSIONINFO

        Friend Sub New()
            v.dwOSVersionInfoSize = Marshal.SizeOf(GetType(OSVERSIONINFO))
            GetVersionEx(v)
        End Sub

        Public ReadOnly Property OSPlatform As String
            Get
                Return CType(v.dwPlatformId, PlatformID).ToString()
            End Get
        End Property

        Public ReadOnly Property OSVersion As String
            Get
                Return New Version(v.dwMajorVersion, v.dwMinorVersion, v.dwBuildNumber, 0).ToString()
            End Get
        End Property
    End Class
End Namespace
