Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Namespace ZenveLio
''' <summary>
''' Windows functions that ZenveLio calls but that the first commit declared nowhere (mmain.vb:1388
''' TailleFichier, mDiagnostic.vb:409/1044, interface_entree_generale_librairie.vb:63/583). On Linux
''' they are served by the stand-ins in stubs/native (kernel32, shell32).
''' </summary>
Public Module declarationsWindows

    <StructLayout(LayoutKind.Sequential)>
    Public Structure SECURITY_ATTRIBUTES
        Public nLength As Integer
        Public lpSecurityDescriptor As Integer
        Public bInheritHandle As Integer
    End Structure

    Public Declare Ansi Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
    Public Declare Function GetFileSize Lib "kernel32" (ByVal hFile As Integer, ByRef lpFileSizeHigh As Integer) As Integer
    Public Declare Ansi Function GetDiskFreeSpace Lib "kernel32" Alias "GetDiskFreeSpaceA" (ByVal lpRootPathName As String, ByRef lpSectorsPerCluster As Integer, ByRef lpBytesPerSector As Integer, ByRef lpNumberOfFreeClusters As Integer, ByRef lpTotalNumberOfClusters As Integer) As Integer
    ''' <summary>Fills lpBuffer (a string of spaces the caller made) with the temporary folder, ended by a NUL.</summary>
    Public Declare Ansi Function GetTempPath Lib "kernel32" Alias "GetTempPathA" (ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer

    ''' <summary>
    ''' Opens a document or runs a program. Declared with DllImport so that the callers' vbNullString
    ''' arguments pass as NULL (a VB Declare copies ByVal strings back, which Mono cannot do for Nothing).
    ''' </summary>
    <DllImport("shell32", EntryPoint:="ShellExecuteA", CharSet:=CharSet.Ansi)>
    Public Function ShellExecute(ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    End Function

    ''' <summary>The text of a buffer filled by a Windows function: everything before the first NUL.</summary>
    Public Function StringFromBuffer(ByVal buffer As String) As String
        If buffer Is Nothing Then Return ""
        Dim fin As Integer = buffer.IndexOf(ChrW(0))
        If fin >= 0 Then Return buffer.Substring(0, fin)
        Return buffer.TrimEnd()
    End Function

End Module

''' <summary>
''' The few crypt32 functions and structures MAJMedia.vb uses to read the date of a certificate
''' revocation list (its file Imports Teleservices.CryptoApi, which 022 does not have).
''' </summary>
Public Class CryptoApi

    <StructLayout(LayoutKind.Sequential)>
    Public Structure CRYPTOAPI_BLOB
        Public cbData As Integer
        Public pbData As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure CRL_CONTEXT
        Public dwCertEncodingType As Integer
        Public pbCrlEncoded As IntPtr
        Public cbCrlEncoded As Integer
        Public pCrlInfo As IntPtr
        Public hCertStore As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure CRYPT_ALGORITHM_IDENTIFIER
        Public pszObjId As IntPtr
        Public Parameters As CRYPTOAPI_BLOB
    End Structure

    ''' <summary>ThisUpdate and NextUpdate are FILETIMEs (DateTime.FromFileTime).</summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure CRL_INFO
        Public dwVersion As Integer
        Public SignatureAlgorithm As CRYPT_ALGORITHM_IDENTIFIER
        Public Issuer As CRYPTOAPI_BLOB
        Public ThisUpdate As Long
        Public NextUpdate As Long
        Public cCRLEntry As Integer
        Public rgCRLEntry As IntPtr
        Public cExtension As Integer
        Public rgExtension As IntPtr
    End Structure

    <DllImport("crypt32", SetLastError:=True)>
    Public Shared Function CryptQueryObject(ByVal dwObjectType As Integer, ByVal pvObject As IntPtr, ByVal dwExpectedContentTypeFlags As Integer, ByVal dwExpectedFormatTypeFlags As Integer, ByVal dwFlags As Integer, ByVal pdwMsgAndCertEncodingType As IntPtr, ByVal pdwContentType As IntPtr, ByVal pdwFormatType As IntPtr, ByRef phCertStore As IntPtr, ByVal phMsg As IntPtr, ByRef ppvContext As IntPtr) As Boolean
    End Function

    <DllImport("crypt32", SetLastError:=True)>
    Public Shared Function CertFreeCRLContext(ByVal pCrlContext As IntPtr) As Boolean
    End Function

End Class
End Namespace
