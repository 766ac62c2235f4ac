''' <summary>
''' Declares the PC/SC smart-card functions of WinScard together with their protocol, share-mode and
''' attribute codes. Calls follow the PC/SC order. SCardEstablishContext yields a context handle for
''' SCardListReaders and SCardConnect, and SCardConnect yields a card handle for SCardStatus,
''' SCardGetAttrib and SCardDisconnect. SCardReleaseContext ends the context.
''' </summary>
Module WinSCard

    Public Declare Function SCardEstablishContext Lib "WinScard" _
    (ByVal dwScope As UInt32, _
     ByVal notUsed1 As IntPtr, _
     ByVal notUsed2 As IntPtr, _
     ByRef phContext As IntPtr) As Integer


    Public Declare Function SCardReleaseContext Lib "WinScard" (ByVal phContext As IntPtr) As Integer

    Public Declare Function SCardConnect Lib "WinScard" _
          Alias "SCardConnectA" (ByVal hContext As IntPtr, _
          ByVal cReaderName As String, _
          ByVal dwShareMode As SDCard_ShareMode, _
          ByVal dwPrefProtocol As SDCard_Protocol, _
          ByRef phCard As IntPtr, _
          ByRef ActiveProtocol As IntPtr) As UInt32


    ''' <summary>
    ''' pcchReaderLen and pcbAtrLen carry the buffer sizes in and the lengths written back out.
    ''' </summary>
    Public Declare Function SCardStatus Lib "WinScard" _
    (ByVal hCard As IntPtr, _
     ByVal szReaderName() As Byte, _
     ByRef pcchReaderLen As Int32, _
     ByRef pdwState As Int32, _
     ByRef pdwProtocol As UInt32, _
     ByVal pbAtr() As Byte, _
     ByRef pcbAtrLen As Int32) As Integer


    Public Declare Function SCardDisconnect Lib "WinScard" _
      (ByVal hCard As IntPtr, _
       ByVal Disposition As Int32) As Integer


    ''' <summary>
    ''' Fills mszReaders with reader names, each ending in a null byte, with a second null ending
    ''' the list; passing Nothing first returns the needed length in pcchReaders.
    ''' </summary>
    Public Declare Function SCardListReaders Lib "WinScard" _
          Alias "SCardListReadersA" (ByVal hContext As IntPtr, _
          ByVal mszGroups() As Byte, _
          ByVal mszReaders() As Byte, _
          ByRef pcchReaders As UInt32) As Integer


    Public Declare Function SCardFreeMemory Lib "WinScard" _
          (ByVal hContext As Integer, _
          ByVal cResourceToFree As String) As Integer


    Public Declare Function SCardGetAttrib Lib "WinScard" _
         (ByVal hContextCard As IntPtr, _
          ByVal dwAttrId As SDCard_Attr, _
          ByVal bytRecvAttr() As Byte, _
          ByRef nRecLen As Integer) As Integer


    Public Declare Function SCardGetReaderDeviceInstanceId Lib "WinScard" _
              Alias "SCardGetReaderDeviceInstanceIdA" _
              (ByVal hContext As Integer, _
              ByVal cReaderName As String, _
              ByVal bytRecvAttr() As Byte, _
              ByRef nRecLen As Integer) As Integer

    Public Enum SDCard_Protocol
        ''' <summary>
        ''' Protocol values are bit flags and can be combined, e.g. T0 Or T1 = &amp;H3 accepts
        ''' either protocol.
        ''' </summary>
        SCARD_PROTOCOL_T0 = &H1
        SCARD_PROTOCOL_T1 = &H2
        SCARD_PROTOCOL_RAW = &H10000
    End Enum

    Public Enum SDCard_ShareMode
        SCARD_SHARE_EXCLUSIVE = &H1
        SCARD_SHARE_SHARED = &H2
        SCARD_SHARE_DIRECT = &H3
    End Enum


    ''' <summary>
    ''' Passed as a length, this asks the API to allocate the result buffer itself, which
    ''' SCardFreeMemory then releases.
    ''' </summary>
    Public Const SCARD_AUTOALLOCATE As Integer = -1

    Public Const SCARD_SCOPE_USER As UInt32 = 0
    Public Const SCARD_S_SUCCESS As Integer = 0

    Public Enum SDCard_Attr
        SCARD_ATTR_VENDOR_NAME = &H10100
        SCARD_ATTR_VENDOR_IFD_TYPE = &H10101
        SCARD_ATTR_VENDOR_IFD_VERSION = &H10102
        SCARD_ATTR_VENDOR_IFD_SERIAL_NO = &H10103
    End Enum
End Module
