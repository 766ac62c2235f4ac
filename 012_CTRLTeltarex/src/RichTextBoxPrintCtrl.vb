Imports System.Drawing.Printing
Public Class RichTextBoxPrintCtrl
    Inherits CtrTeltarexDotnet.AdvRichTextBox
    ''' <summary>
    ''' Returns the index of the first character that did not fit on this page; pass it back as
    ''' charFrom for the next page.
    ''' </summary>
    Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer
        ' Each run of characters is drawn in its own font and colour, each paragraph in the alignment
        ' of its first character and wrapped after a space within the margins, for as many lines as
        ' fit before the bottom margin. Fonts and colours are read in a copy of the text, unwrapped
        ' (Mono's SelectionFont fails at some wrapped line ends); the alignment, which Mono's Rtf
        ' leaves out, at the paragraph's start, with no SelectionChanged and the selection put back.
        Dim texte As String = Text
        Dim y As Single = e.MarginBounds.Top
        Dim selDebut As Integer = SelectionStart, selLongueur As Integer = SelectionLength
        Dim format As StringFormat = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
        format.FormatFlags = format.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
        charTo = Math.Min(charTo, texte.Length)
        impression = True
        Try
            Using copie As New RichTextBox With {.WordWrap = False, .Rtf = Rtf}
                Dim police As Font = Font
                Do While charFrom < charTo
                    Dim fin As Integer = texte.IndexOf(ControlChars.Lf, charFrom, charTo - charFrom)
                    If fin < 0 Then fin = charTo
                    Me.Select(charFrom, 0)
                    Dim alignement As Integer = MyBase.SelectionAlignment
                    ' The paragraph's pieces (first character, text, font, colour), cut after each space.
                    ' The copy has no CR where the text keeps one of a CRLF inserted: it is left out, and
                    ' the copy's positions are the text's less the CRs before them.
                    Dim morceaux As New List(Of Tuple(Of Integer, String, Font, Color))
                    Dim ecart As Integer = charFrom - texte.Substring(0, charFrom).Replace(ControlChars.Cr, "").Length
                    For k As Integer = charFrom To fin - 1
                        If texte(k) = ControlChars.Cr Then ecart += 1 : Continue For
                        copie.Select(k - ecart, 1)
                        police = If(copie.SelectionFont, police)
                        Dim m = If(morceaux.Count > 0, morceaux(morceaux.Count - 1), Nothing)
                        If m IsNot Nothing AndAlso m.Item3.Equals(police) AndAlso m.Item4 = copie.SelectionColor AndAlso Not m.Item2.EndsWith(" ") Then
                            morceaux(morceaux.Count - 1) = Tuple.Create(m.Item1, m.Item2 & texte(k), police, m.Item4)
                        Else
                            morceaux.Add(Tuple.Create(k, CStr(texte(k)), police, copie.SelectionColor))
                        End If
                    Next
                    ' Its lines: the pieces that fit in the width, one at least; an empty paragraph is
                    ' one line high. The pieces of a line stand on one baseline.
                    Dim i As Integer = 0
                    Do
                        Dim j As Integer = i, largeur As Single = 0, hauteur As Single = police.GetHeight(e.Graphics), haut As Single = 0
                        Dim largeurs As New List(Of Single)
                        Do While j < morceaux.Count
                            largeurs.Add(e.Graphics.MeasureString(morceaux(j).Item2, morceaux(j).Item3, PointF.Empty, format).Width)
                            If j > i And largeur + largeurs(j - i) > e.MarginBounds.Width Then Exit Do
                            largeur += largeurs(j - i)
                            If j = i Then hauteur = 0
                            hauteur = Math.Max(hauteur, morceaux(j).Item3.GetHeight(e.Graphics))
                            haut = Math.Max(haut, Ascendant(morceaux(j).Item3, e.Graphics))
                            j += 1
                        Loop
                        If y + hauteur > e.MarginBounds.Bottom And y > e.MarginBounds.Top Then Return If(i < morceaux.Count, morceaux(i).Item1, charFrom)
                        Dim x As Single = e.MarginBounds.Left + {0, e.MarginBounds.Width - largeur, (e.MarginBounds.Width - largeur) / 2}(alignement)
                        For n As Integer = i To j - 1
                            Using pinceau As New SolidBrush(morceaux(n).Item4)
                                e.Graphics.DrawString(morceaux(n).Item2, morceaux(n).Item3, pinceau, x, y + haut - Ascendant(morceaux(n).Item3, e.Graphics), format)
                            End Using
                            x += largeurs(n - i)
                        Next
                        y += hauteur
                        i = j
                    Loop While i < morceaux.Count
                    charFrom = Math.Min(fin + 1, charTo)
                Loop
            End Using
            Return charFrom
        Finally
            Me.Select(selDebut, selLongueur)
            impression = False
        End Try
    End Function

    ' True while Print reads the alignments: their selections raise no SelectionChanged.
    Private impression As Boolean
    Protected Overrides Sub OnSelectionChanged(ByVal e As EventArgs)
        If Not impression Then MyBase.OnSelectionChanged(e)
    End Sub

    ' The height of a font above its baseline, in the units of g.
    Private Shared Function Ascendant(ByVal police As Font, ByVal g As Graphics) As Single
        Return police.GetHeight(g) * police.FontFamily.GetCellAscent(police.Style) / police.FontFamily.GetLineSpacing(police.Style)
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
