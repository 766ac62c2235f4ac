' Serial port event handlers: received bytes are copied into the shared ring buffer bufin, and
' trtcomin is called until the read index indin1 catches up with the write index indin2. Overrun
' and receive-buffer overflow errors call erreur(9), and each Timer1 tick raises the shared
' timeout flag.
Option Strict Off
Option Explicit On
Imports System.Threading
Imports System.timers
Imports CommunicationLibrary.Outils

Partial Public Module modJalnozo

    ''' <summary>
    ''' Set True on each Timer1 tick; nothing in these handlers clears it.
    ''' </summary>
    Public timeout As Boolean
    ''' <summary>
    ''' The read loop below ends only when trtcomin brings indin1 up to indin2, so equal values mean
    ''' nothing is pending.
    ''' </summary>
    Public indin1 As Integer, indin2 As Integer
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Dim a, c
        a = 0
        ' Only character data is read; end-of-file and any other event type return at once.
        Select Case e.EventType
            Case IO.Ports.SerialData.Eof
                Exit Sub
            Case IO.Ports.SerialData.Chars
            Case Else
                Exit Sub
        End Select

        With SerialPort1
            ' The bytes read go into the ring buffer that trtcomin reads (slots 1 to bufinlen,
            ' indin2 the last one written); any extra bytes wait for the next event.
            c = Math.Min(.BytesToRead, bufinlen)
            If c > 0 Then
                Dim lu(c - 1) As Byte
                a = .Read(lu, 0, c)
                For i As Integer = 0 To a - 1
                    indin2 = indin2 + 1
                    ' Wraps from bufinlen back to slot 1, e.g. with bufinlen 256, index 256
                    ' advances to 1.
                    If indin2 > bufinlen Then indin2 = 1
                    bufin(indin2) = lu(i)
                Next
                Do Until indin1 = indin2
                    trtcomin()
                Loop
            End If
        End With
    End Sub

    Private Sub SerialPort1_ErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs) Handles SerialPort1.ErrorReceived
        Select Case e.EventType
            ' Frame, parity and the value-3 case are accepted with no action.
            Case IO.Ports.SerialError.Frame
            Case IO.Ports.SerialError.Overrun
                erreur(9)
            Case IO.Ports.SerialError.RXOver
                erreur(9)
            Case IO.Ports.SerialError.RXParity
            Case IO.Ports.SerialError.TXFull
                Log("full")
            Case 3
        End Select
    End Sub
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        timeout = True
    End Sub
End Module
