''' <summary>
''' Through the entry points the callers use, with bDemander = 0 as 005 calls it (nothing is asked).
''' Runs with the native stand-ins (kernel32, the file-name layer), as test.sh sets them.
''' </summary>
<TestFixture>
Public Class LicenceTests
    Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Private sIni As String

    <SetUp>
    Public Sub Vider()
        Dim sDossier As String = Space(260)
        Dim n As Integer = GetWindowsDirectory(sDossier, 260)
        sIni = Left(sDossier, n) & "\flic32c.ini"
        IO.File.Delete(sIni)
    End Sub

    Private Shared Function NumeroSerie() As String
        Dim p As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(50)
        Flic32c_GetSerialNumber(p)
        NumeroSerie = Runtime.InteropServices.Marshal.PtrToStringAnsi(p, 8)
        Runtime.InteropServices.Marshal.FreeHGlobal(p)
    End Function

    ''' <summary>A licence of product 1 for that serial, no module granted, ended in January 2000.</summary>
    Private Sub Ecrire(ByVal sSerie As String)
        WritePrivateProfileString("Licences", "1", sSerie & "-01-00000000-0001-0000", sIni)
    End Sub

    <Test>
    Public Sub SansLicence_Refuse()
        Assert.That(Flic32c_VerifLicence(1, 11, 0, -1), [Is].EqualTo(-1))
    End Sub

    <Test>
    Public Sub LicenceTropCourte_RefuseCommeAbsente()
        WritePrivateProfileString("Licences", "1", "ABC", sIni)
        Assert.That(Flic32c_VerifLicence(1, 11, 0, -1), [Is].EqualTo(-1))
    End Sub

    <Test>
    Public Sub LicenceDUnAutrePoste_Refuse()
        Dim sAutre As String = If(NumeroSerie().StartsWith("0"), "1", "0") & NumeroSerie().Substring(1)
        Ecrire(sAutre)
        Assert.That(Flic32c_VerifLicence(1, 11, 0, -1), [Is].EqualTo(-2))
    End Sub

    ''' <summary>
    ''' This machine's serial, no module granted, expired: the key control refuses it first.
    ''' </summary>
    <Test>
    Public Sub LicenceNonControlee_Refusee()
        Ecrire(NumeroSerie())
        Assert.That(Flic32c_VerifLicence(1, 11, 0, -1), [Is].EqualTo(-3))
    End Sub
End Class
