' Wraps the Windows RAS dial-up API and WinINet so the program can list phonebook entries, dial,
' hang up, check whether it is online and turn error codes into text. GetConnectionList enumerates
' entries into a fixed array of 256 structures and joins the names into one separated string,
' which rempli_List_Connexion splits again to fill a ListBox. Dial and AutoDial both fill a
' RASDIALPARAMS and call RasDial synchronously, returning the connection handle or 0. HangUp later
' takes that handle. AutoDial first loads the entry's stored dial parameters and reports failures
' through GetAPIErrorMessage.
Option Compare Text
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Text

Module basRasFunction

    ''' <summary>
    ''' Buffer lengths for the fixed byte arrays; since ReDim(n) creates n+1 elements, each buffer
    ''' gets one extra byte for the terminating null.
    ''' </summary>
    Private Const RAS_MaxEntryName As Short = 256
    Private Const RAS_MaxPhoneNumber As Short = 128
    Private Const RAS_MaxCallbackNumber As Short = 128
    Private Const UNLEN As Short = 256
    Private Const DNLEN As Short = 15
    Private Const PWLEN As Short = 256

    ''' <summary>
    ''' One phonebook entry as RasEnumEntries writes it. SizeConst of 257 makes the name marshal
    ''' inline, so Marshal.SizeOf gives the byte size of one entry, and the array can be passed as a
    ''' contiguous block.
    ''' </summary>
    Private Structure RASEntryName
        Public dwSize As Integer

        <VBFixedArray(RAS_MaxEntryName), MarshalAs(UnmanagedType.ByValArray, SizeConst:=RAS_MaxEntryName + 1)>
        Public szEntryName() As Byte

        ''' <summary>
        ''' Must run before the structure is marshalled, because the array starts as Nothing;
        ''' ReDim(256) gives 257 bytes, matching SizeConst.
        ''' </summary>
        Public Sub Initialize()
            ReDim szEntryName(RAS_MaxEntryName)
        End Sub
    End Structure


    ''' <summary>
    ''' Dial parameters passed to RasDial and RasGetEntryDialParams; the caller fills dwSize with
    ''' Len of the structure before either call.
    ''' </summary>
    Private Structure RASDIALPARAMS
        Public dwSize As Integer


        <VBFixedArray(RAS_MaxEntryName)>
        Public szEntryName() As Byte


        <VBFixedArray(RAS_MaxPhoneNumber)>
        Public szPhoneNumber() As Byte

        <VBFixedArray(RAS_MaxCallbackNumber)>
        Public szCallbackNumber() As Byte

        <VBFixedArray(UNLEN)>
        Public szUserName() As Byte

        <VBFixedArray(PWLEN)>
        Public szPassword() As Byte

        <VBFixedArray(DNLEN)>
        Public szDomain() As Byte

        Public Sub Initialize()
            ReDim szEntryName(RAS_MaxEntryName)
            ReDim szPhoneNumber(RAS_MaxPhoneNumber)
            ReDim szCallbackNumber(RAS_MaxCallbackNumber)
            ReDim szUserName(RAS_MaxEntryName)
            ReDim szPassword(RAS_MaxEntryName)
            ReDim szDomain(DNLEN)
        End Sub
    End Structure

    Private Declare Function lstrcpy Lib "kernel32" Alias "lstrcpyA" (<MarshalAs(UnmanagedType.AnsiBStr)> ByRef lpString1 As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpString2 As String) As Integer
    Private Declare Function RasDial Lib "rasapi32.dll" Alias "RasDialA" (ByVal lpRasDialExtensions As IntPtr, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszPhonebook As String, ByRef lprasdialparams As RASDIALPARAMS, ByVal dwNotifierType As Integer, ByVal lpvNotifier As IntPtr, ByRef lphRasConn As Integer) As Integer
    Private Declare Function RasHangUp Lib "rasapi32.dll" Alias "RasHangUpA" (ByVal lphRasConn As Integer) As Integer
    Private Declare Function RasEnumEntries Lib "rasapi32.dll" Alias "RasEnumEntriesA" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef Reserved As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszPhonebook As String, <[In](), Out()> ByVal lprasentryname() As RASEntryName, ByRef lpcb As Integer, ByRef lpcentries As Integer) As Integer
    Private Declare Function RasGetEntryDialParams Lib "rasapi32.dll" Alias "RasGetEntryDialParamsA" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpcstr As String, ByRef lprasdialparamsa As RASDIALPARAMS, ByRef lpbool As Integer) As Integer
    Private Declare Function InternetGetConnectedStateEx Lib "wininet.dll" (ByRef lpSFlags As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszConnectionName As String, ByVal dwNameLen As Integer, ByVal dwReserved As Integer) As Integer
    Public Declare Function RasGetErrorString Lib "rasapi32.dll" Alias "RasGetErrorStringA" (ByVal uErrorValue As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszErrorString As String, ByRef cBufSize As Integer) As Integer
    Public Declare Function FormatMessage Lib "kernel32" Alias "FormatMessageA" (ByVal dwFlags As Integer, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef lpSource As String, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpBuffer As String, ByVal nSize As Integer, ByRef Arguments As Integer) As Integer

    ''' <summary>
    ''' Returns every entry name followed by Separator, including after the last one, so two entries
    ''' give "A;B;". The return code of RasEnumEntries is ignored; if it fails, EntriesNumber stays
    ''' 0 and the result is "".
    ''' </summary>
    Function GetConnectionList(Optional ByVal Separator As String = ";") As String

        Dim ListConnection As String = ""
        Dim EntriesSize As Integer
        Dim EntriesNumber As Integer
        Dim Counter As Integer
        Dim Name As String
        Dim EntriesPtr(RAS_MaxEntryName - 1) As RASEntryName

        For Counter = 0 To RAS_MaxEntryName - 1
            EntriesPtr(Counter).Initialize()
        Next
        ' The API reads the structure version from the first element's dwSize only, and
        ' EntriesSize tells it the buffer holds 256 such entries in bytes.
        EntriesPtr(0).dwSize = Marshal.SizeOf(EntriesPtr(0))
        EntriesSize = (RAS_MaxEntryName * EntriesPtr(0).dwSize)
        RasEnumEntries(vbNullString, vbNullString, EntriesPtr, EntriesSize, EntriesNumber)
        For Counter = 0 To (EntriesNumber - 1) Step 1
            ' Encoding.Default decodes the ANSI bytes; the unused tail of each name is null bytes,
            ' so the text is cut at the first null.
            Name = StrConv(Encoding.Default.GetString(EntriesPtr(Counter).szEntryName), VbStrConv.None)
            If (InStr(1, Name, vbNullChar, vbTextCompare) > 0) Then
                Name = Left(Name, InStr(1, Name, vbNullChar, vbTextCompare) - 1)
            End If
            ListConnection = ListConnection & Name & Separator
        Next

        GetConnectionList = ListConnection

    End Function

    ''' <summary>
    ''' Clears the list, then adds one item per name. With "A;B;" the loop adds "A", leaves "B;",
    ''' adds "B", leaves "" and stops, so the trailing separator produces no empty item. A name
    ''' containing ";" would be split into two items. On Error Resume Next hides any failure while
    ''' filling the control.
    ''' </summary>
    Public Sub rempli_List_Connexion(ByRef LConnexion As ListBox)

        On Error Resume Next
        LConnexion.Items.Clear()

        Dim cpt As Integer
        Dim Chaine As String = GetConnectionList(";")

        Do While Len(Chaine) <> 0
            cpt = InStr(1, Chaine, ";", vbTextCompare)
            'Si cpt = 0, c'est que la chaine ne contient
            'plus de ';', donc on affecte a cpt la
            'longueur de la chaine plus un...
            If (cpt = 0) Then cpt = Len(Chaine) + 1
            LConnexion.Items.Add(Left(Chaine, cpt - 1))

            'Et on affecte la partie droite de la chaine,
            'situee apres le ';'...
            Chaine = Mid(Chaine, cpt + 1)
        Loop

    End Sub

    ''' <summary>
    ''' Returns only the count that RasEnumEntries reports; it stays 0 if the call fails, because
    ''' ConnectionNumber starts at 0.
    ''' </summary>
    Function GetConnectionNumber() As Integer

        Dim ConnectionNumber As Integer
        Dim RasEntries(RAS_MaxEntryName - 1) As RASEntryName
        Dim BufferSize As Integer
        RasEntries(0).dwSize = Marshal.SizeOf(RasEntries(0))
        BufferSize = RAS_MaxEntryName * RasEntries(0).dwSize
        RasEnumEntries(vbNullString, vbNullString, _
                                            RasEntries, BufferSize, ConnectionNumber)
        GetConnectionNumber = ConnectionNumber

    End Function


    ''' <summary>
    ''' Returns the RAS connection handle on success, or 0 on failure. With no notifier and notifier
    ''' type 0, RasDial blocks until the connection succeeds or fails.
    ''' </summary>
    Function Dial(ByVal ConName As String, ByVal UserName As String, ByVal Password As String, Optional ByVal Domain As String = "", Optional ByVal Number As String = "") As Integer
        Dim rtn As Integer
        Dim hRasConn As Integer
        Dim DialParams As RASDIALPARAMS
        DialParams.Initialize()
        With DialParams
            .dwSize = Len(DialParams)

            lstrcpy(.szEntryName(0), ConName)
            lstrcpy(.szUserName(0), UserName)
            lstrcpy(.szPassword(0), Password)
            lstrcpy(.szDomain(0), Domain)
            lstrcpy(.szPhoneNumber(0), Number)
            lstrcpy(.szCallbackNumber(0), "")
        End With

        rtn = RasDial(IntPtr.Zero, vbNullString, DialParams, 0&, IntPtr.Zero, hRasConn)

        ' RAS can hand back a handle even when dialing fails; it is released here so the port is
        ' freed.
        If rtn <> 0 AndAlso hRasConn <> 0 Then RasHangUp(hRasConn)
        If rtn = 0 Then Dial = hRasConn Else Dial = 0

    End Function

    ''' <summary>
    ''' Differs from Dial in that only the entry name is supplied: RasGetEntryDialParams fills the
    ''' stored user name, password and other fields into DialParams before dialing. Failure is shown
    ''' to the user in a critical message box and 0 is returned.
    ''' </summary>
    Function AutoDial(ByVal ConName As String) As Integer
        Dim rtn As Integer
        Dim hRasConn As Integer
        Dim DialParams As RASDIALPARAMS
        DialParams.Initialize()
        DialParams.dwSize = Len(DialParams)
        lstrcpy(DialParams.szEntryName(0), ConName)
        RasGetEntryDialParams(vbNullString, DialParams, 0)
        rtn = RasDial(IntPtr.Zero, vbNullString, DialParams, 0&, IntPtr.Zero, hRasConn)
        If rtn = 0 Then
            AutoDial = hRasConn
        Else
            If hRasConn <> 0 Then RasHangUp(hRasConn)
            MsgBox("Erreur n°" & rtn & " : " & GetAPIErrorMessage(rtn) & BasChaine.CrLf & BasChaine.CrLf & "Veuillez vérifier votre connexion Internet " & ConName, MsgBoxStyle.Critical)
            AutoDial = 0
        End If
    End Function


    ''' <summary>
    ''' True only when RasHangUp reports 0.
    ''' </summary>
    Public Function HangUp(ByVal hRasConn As Integer) As Boolean
        HangUp = RasHangUp(hRasConn) = 0
    End Function

    ''' <summary>
    ''' The connection name is returned as the raw 256-character buffer, without trimming the
    ''' padding. sNomConnexion is only written when the machine is connected; otherwise the caller's
    ''' value stays as it was.
    ''' </summary>
    Public Function IsConnected(Optional ByRef sNomConnexion As String = "") As Boolean
        Const BUFFER_LEN As Integer = 256
        Dim dwFlags As Integer
        Dim sBuff As String
        sBuff = Space(BUFFER_LEN)
        IsConnected = (InternetGetConnectedStateEx(dwFlags, sBuff, BUFFER_LEN, 0) <> 0)
        If IsConnected Then
            sNomConnexion = sBuff
        End If
    End Function

    ''' <summary>
    ''' Codes above 600 are treated as RAS errors and translated by RasGetErrorString; all others go
    ''' to FormatMessage with the system message table.
    ''' </summary>
    Private Function GetAPIErrorMessage(ByRef rtn As Integer) As String

        Const FORMAT_MESSAGE_FROM_SYSTEM As Integer = &H1000&

        Dim ErrorMsg As String      'stores the return message
        Dim ErrorMsgLen As Integer  'Length of the return message
        Dim buff As String          'stores the error message, 512 chars

        ' Pre-filling the buffer with nulls means the first null marks the end of whatever text
        ' the API wrote.
        ErrorMsg = "" : ErrorMsgLen = 0 : buff = New String(vbNullChar, 512)

        If rtn > 600 Then       'RAS Translation desired
            RasGetErrorString(rtn, buff, 512)
        Else                    'not RAS Error. Must be some other API error
            FormatMessage(FORMAT_MESSAGE_FROM_SYSTEM, 0, rtn, 0, buff, 512, 0)
        End If

        ' For "Line busy" followed by a null, InStr returns 10 and Left keeps 9 characters. If
        ' nothing was written, InStr returns 1 and the message stays "".
        ErrorMsgLen = InStr(buff, vbNullChar)
        If ErrorMsgLen > 1 Then ErrorMsg = Left(buff, ErrorMsgLen - 1)

        GetAPIErrorMessage = ErrorMsg

    End Function
End Module
