Imports System.Drawing.Printing
Public Class RichTextBoxPrintCtrl
    Inherits CtrTeltarexDotnet.AdvRichTextBox
    Private Structure CHARRANGE
        Public cpMin As Integer
        Public cpMax As Integer
    End Structure

    Private Structure FORMATRANGE
        Public hdc As IntPtr
        Public hdcTarget As IntPtr
        Public rc As RECT
        Public rcPage As RECT
        Public chrg As CHARRANGE
    End Structure

    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    ''' <summary>
    ''' EM_FORMATRANGE measures in twips, but PrintPageEventArgs bounds are in hundredths of an
    ''' inch; this factor scales one to the other, so a 100 margin becomes 1500.
    ''' </summary>
    Private Const AnInch As Double = 15

    <System.Runtime.InteropServices.DllImport("USER32", EntryPoint:="SendMessageA", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr
    End Function

    Private Const WM_USER As Integer = &H400

    Private Const EM_FORMATRANGE As Integer = WM_USER + 57

    ''' <summary>
    ''' Returns the index of the first character that did not fit on this page; pass it back as
    ''' charFrom for the next page.
    ''' </summary>
    Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        Dim cr As CHARRANGE

        Dim fr As FORMATRANGE

        Dim hdc As IntPtr

        cr.cpMin = charFrom
        cr.cpMax = charTo

        With fr
            .chrg = cr
            .rc.Top = CInt(e.MarginBounds.Top * AnInch)
            .rc.Bottom = CInt(e.MarginBounds.Bottom * AnInch)
            .rc.Left = CInt(e.MarginBounds.Left * AnInch)
            .rc.Right = CInt(e.MarginBounds.Right * AnInch)
            .rcPage.Top = CInt(e.PageBounds.Top * AnInch)
            .rcPage.Bottom = CInt(e.PageBounds.Bottom * AnInch)
            .rcPage.Left = CInt(e.PageBounds.Left * AnInch)
            .rcPage.Right = CInt(e.PageBounds.Right * AnInch)

            ' Graphics stays locked from GetHdc until ReleaseHdc, so no Graphics drawing may
            ' happen between them.
            hdc = e.Graphics.GetHdc()
            .hdc = hdc
            .hdcTarget = hdc

        End With

        Dim res As IntPtr = IntPtr.Zero

        Dim wpar As IntPtr = IntPtr.Zero

        ' A nonzero wParam makes the control render the range; zero would only measure it.
        wpar = New IntPtr(1)

        Dim lpar As IntPtr = IntPtr.Zero

        lpar = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(System.Runtime.InteropServices.Marshal.SizeOf(fr))

        System.Runtime.InteropServices.Marshal.StructureToPtr(fr, lpar, False)

        res = SendMessage(Handle, EM_FORMATRANGE, wpar, lpar)

        ' SendMessage is synchronous, so the control has finished reading the block before it is
        ' freed.
        System.Runtime.InteropServices.Marshal.FreeCoTaskMem(lpar)

        e.Graphics.ReleaseHdc(hdc)

        Return res.ToInt32

    End Function

    Private _selColor As Color = Color.Black
    Public Sub setColor(ByVal selColor As System.Drawing.Color)
        _selColor = selColor
    End Sub

    ''' <summary>
    ''' The colour only applies to text inserted at the caret, so the caret moves to the end first
    ''' and the user's selection is restored afterwards.
    ''' </summary>
    Public Overloads Sub AppendText(ByVal text As String)

        If SelectionStart >= TextLength Then
            SelectionColor = _selColor
            MyBase.AppendText(text)
        Else
            Dim currentIndex As Integer = SelectionStart
            Dim currentLength As Integer = SelectionLength
            Me.Select(TextLength, 0)
            SelectionColor = _selColor
            MyBase.AppendText(text)
            Me.Select(currentIndex, currentLength)
        End If
    End Sub

    Private _painting As Boolean = True

    Private _SuspendIndex As Integer = 0

    Private _SuspendLength As Integer = 0

    Private _SuspendCaret As Integer = 0

    Private _EventMask As IntPtr

    Private _ScrollPoint As IntPtr

    <System.Runtime.InteropServices.DllImport("USER32", EntryPoint:="GetCaretPos", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
    Private Shared Function GetCaretPos(ByRef p As Point) As Integer
    End Function
    Private bWasAtEnd As Boolean = True
    Public Sub SuspendPainting()
        Dim p As New Point
        GetCaretPos(p)
        _SuspendCaret = GetCharIndexFromPosition(p)
        _SuspendIndex = SelectionStart
        _SuspendLength = SelectionLength

        ' A selection ending at the text's end is grown on resume to cover text appended while
        ' suspended.
        If _SuspendIndex + _SuspendLength = TextLength Then
            bWasAtEnd = True
        Else
            bWasAtEnd = False
        End If
        SendMessage(Handle, EM_GETSCROLLPOS, 0, _ScrollPoint)

        SendMessage(Handle, WM_SETREDRAW, 0, IntPtr.Zero)

        ' The mask is kept so ResumePainting can restore it.
        _EventMask = SendMessage(Handle, EM_GETEVENTMASK, 0, IntPtr.Zero)

        _painting = False
    End Sub

    Private Const WM_SETREDRAW As Integer = 11
    Private Const EM_GETEVENTMASK As Integer = (WM_USER + 59)
    Private Const EM_SETEVENTMASK As Integer = (WM_USER + 69)
    Private Const EM_GETSCROLLPOS As Integer = (WM_USER + 221)
    Private Const EM_SETSCROLLPOS As Integer = (WM_USER + 222)
    Public Sub ResumePainting()
        ' Calls without a prior SuspendPainting do nothing.
        If Not _painting Then
            ' With no selection and the caret at the end, the caret is left to follow the appended
            ' text.
            If _SuspendLength = 0 Then
                If bWasAtEnd = False Then
                    Me.Select(_SuspendIndex, 0)
                End If
            Else
                If bWasAtEnd Then
                    _SuspendLength = TextLength - _SuspendIndex
                End If
                If (_SuspendCaret > _SuspendIndex) Then
                    Me.Select(_SuspendIndex, _SuspendLength)
                Else
                    Me.Select(_SuspendIndex + _SuspendLength, -_SuspendLength)
                End If
                Me.Select(_SuspendIndex, _SuspendLength)
            End If

            SendMessage(Handle, EM_SETSCROLLPOS, 0, _ScrollPoint)

            SendMessage(Handle, EM_SETEVENTMASK, 0, _EventMask)

            SendMessage(Handle, WM_SETREDRAW, 1, IntPtr.Zero)

            _painting = True

            Invalidate()
        End If
    End Sub
End Class
