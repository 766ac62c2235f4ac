Imports System.Drawing.Printing
Public Class RichTextBoxPrintCtrl
    Inherits CtrTeltarexDotnet.AdvRichTextBox
    ''' <summary>
    ''' Returns the index of the first character that did not fit on this page; pass it back as
    ''' charFrom for the next page.
    ''' </summary>
    Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer
        ' Each paragraph is drawn with the font, colour and alignment of its first character,
        ' wrapped in the margins, for as many characters as fit before the bottom margin.
        Dim texte As String = Text
        Dim selDebut As Integer = SelectionStart, selLongueur As Integer = SelectionLength
        Dim y As Single = e.MarginBounds.Top
        charTo = Math.Min(charTo, texte.Length)
        Do While charFrom < charTo
            Dim fin As Integer = texte.IndexOf(ControlChars.Lf, charFrom, charTo - charFrom)
            If fin < 0 Then fin = charTo
            Me.Select(charFrom, 1)
            Dim police As Font = If(SelectionFont, Font)
            Dim format As New StringFormat With {.Alignment = {StringAlignment.Near, StringAlignment.Far, StringAlignment.Center}(MyBase.SelectionAlignment)}
            Dim zone As New RectangleF(e.MarginBounds.Left, y, e.MarginBounds.Width, e.MarginBounds.Bottom - y)
            Dim nbCar, nbLignes As Integer
            ' The space stands for the paragraph end, so that an empty paragraph takes a line.
            y += e.Graphics.MeasureString(texte.Substring(charFrom, fin - charFrom) & " ", police, zone.Size, format, nbCar, nbLignes).Height
            If nbLignes = 0 Then Exit Do
            Using pinceau As New SolidBrush(SelectionColor)
                e.Graphics.DrawString(texte.Substring(charFrom, Math.Min(nbCar, fin - charFrom)), police, pinceau, zone, format)
            End Using
            If nbCar <= fin - charFrom Then charFrom += nbCar : Exit Do
            charFrom = Math.Min(fin + 1, charTo)
        Loop
        Me.Select(selDebut, selLongueur)
        Return charFrom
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

    Private bWasAtEnd As Boolean = True
    Public Sub SuspendPainting()
        ' WinForms gives no caret position: the caret is taken at the end of the selection.
        _SuspendCaret = SelectionStart + SelectionLength
        _SuspendIndex = SelectionStart
        _SuspendLength = SelectionLength

        ' A selection ending at the text's end is grown on resume to cover text appended while
        ' suspended.
        If _SuspendIndex + _SuspendLength = TextLength Then
            bWasAtEnd = True
        Else
            bWasAtEnd = False
        End If
        ' Nothing is painted until the message loop runs again, so the work done until
        ' ResumePainting is not drawn.
        _painting = False
    End Sub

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

            _painting = True

            Invalidate()
        End If
    End Sub
End Class
