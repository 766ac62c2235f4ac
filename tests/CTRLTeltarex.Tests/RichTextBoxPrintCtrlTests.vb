' Tests for the printable rich-text control. The first test prints 120 alternating left- and
' right-aligned lines through a PrintDocument, using a preview controller. It chains pages through
' the index each Print call returns, then reads the first rendered page back as a bitmap.
' PremiereLigneEncree and Encre scan that bitmap for dark, non-transparent pixels to find where
' ink first appears on each half of the page. The other tests check that alignment, coloured
' appending and suspended painting leave the selection and its formatting as they were set.
Imports System.Drawing.Printing
Imports CtrTeltarexDotnet

<TestFixture>
Public Class RichTextBoxPrintCtrlTests

    ''' <summary>
    ''' As frmcompta prints: each page resumes at the index Print returned, while it is below TextLength.
    ''' </summary>
    <Test>
    Public Sub Print_PagineEtDessineChaqueCaractereAvecSonAlignement()
        Dim rtb As New CTRLTeltarex.RichTextBoxPrintCtrl
        For i As Integer = 1 To 60
            rtb.AppendText("Ligne " & i & " gauche" & vbLf)
            ' The 60th line gets no trailing line feed, so no empty paragraph follows the last
            ' right-aligned line.
            rtb.AppendText("Ligne " & i & " droite" & If(i < 60, vbLf, ""))
            ' The caret goes on the last character just appended, so the alignment set next
            ' applies only to the 'droite' paragraph and the 'gauche' one keeps its default.
            rtb.Select(rtb.TextLength - 1, 0)
            rtb.SelectionAlignment = TextAlign.Right
        Next
        Dim doc As New PrintDocument
        ' PreviewPrintController keeps each page as an image instead of sending it to a printer;
        ' GetPreviewPageInfo reads those images back below.
        Dim controleur As New PreviewPrintController
        doc.PrintController = controleur
        Dim debuts As New List(Of Integer)
        Dim suivant As Integer = 0
        ' The handler records where each page starts, then asks Print for the index after the last
        ' character that fit. Another page is requested only while that index is still below
        ' TextLength, so suivant ends equal to TextLength.
        AddHandler doc.PrintPage, Sub(s, e)
                                      debuts.Add(suivant)
                                      suivant = rtb.Print(suivant, rtb.TextLength, e)
                                      e.HasMorePages = suivant < rtb.TextLength
                                  End Sub
        doc.Print()

        Dim pages = controleur.GetPreviewPageInfo()
        Assert.That(pages.Length, [Is].GreaterThan(1))
        ' Ordered.Ascending accepts equal neighbours, so this only checks that no page starts
        ' before the previous one.
        Assert.That(debuts, [Is].Ordered.Ascending)
        Assert.That(suivant, [Is].EqualTo(rtb.TextLength))
        ' Page 1 starts with a left-aligned line (ink on the left half only), then a right-aligned one.
        Dim page As New Bitmap(pages(0).Image)
        ' The page is split at its horizontal middle: left-aligned text should ink only the left
        ' half, right-aligned text only the right.
        Dim milieu As Integer = page.Width \ 2
        Dim yGauche As Integer = PremiereLigneEncree(page, 0, milieu)
        Dim yDroite As Integer = PremiereLigneEncree(page, milieu, page.Width)
        Assert.That(yGauche, [Is].LessThan(yDroite))
        Assert.That(Encre(page, milieu, page.Width, yGauche, yDroite), [Is].EqualTo(0))
        ' The first five pixel rows of the right-aligned line must leave the left half without
        ' ink.
        Assert.That(Encre(page, 0, milieu, yDroite, yDroite + 5), [Is].EqualTo(0))
    End Sub

    ''' <summary>
    ''' Scans downward one pixel row at a time and returns the first y whose strip from x1 to x2-1
    ''' holds any dark pixel. If the strip has no ink at all, the scan goes past the bitmap height,
    ''' where GetPixel throws.
    ''' </summary>
    Private Shared Function PremiereLigneEncree(ByVal b As Bitmap, ByVal x1 As Integer, ByVal x2 As Integer) As Integer
        PremiereLigneEncree = 0
        Do While Encre(b, x1, x2, PremiereLigneEncree, PremiereLigneEncree + 1) = 0
            PremiereLigneEncree += 1
        Loop
    End Function

    ''' <summary>
    ''' Counts pixels in the half-open rectangle x1..x2-1 by y1..y2-1 that are not fully transparent
    ''' and have brightness below 0.5, so white or transparent background counts zero. The count
    ''' accumulates in the implicit function variable, which starts at 0.
    ''' </summary>
    Friend Shared Function Encre(ByVal b As Bitmap, ByVal x1 As Integer, ByVal x2 As Integer, ByVal y1 As Integer, ByVal y2 As Integer) As Integer
        For x As Integer = x1 To x2 - 1
            For y As Integer = y1 To y2 - 1
                Dim c = b.GetPixel(x, y)
                If c.A > 0 AndAlso c.GetBrightness() < 0.5 Then Encre += 1
            Next
        Next
    End Function

    <Test>
    Public Sub SelectionAlignment_RelitCeQuiEstEcrit()
        ' Each alignment written must read back unchanged, which shows that Right, Center and Left
        ' are all stored.
        Dim rtb As New CTRLTeltarex.RichTextBoxPrintCtrl With {.Text = "abc"}
        For Each a In {TextAlign.Right, TextAlign.Center, TextAlign.Left}
            rtb.SelectionAlignment = a
            Assert.That(rtb.SelectionAlignment, [Is].EqualTo(a))
        Next
        rtb.SelectionAlignment = TextAlign.Right
        ' Writing Right first ensures that the Left read afterwards comes from writing Default,
        ' not from a value left by the loop.
        rtb.SelectionAlignment = TextAlign.Default
        Assert.That(rtb.SelectionAlignment, [Is].EqualTo(TextAlign.Left))
    End Sub

    <Test>
    Public Sub AppendText_EcritEnCouleurEtRendLaSelection()
        Dim rtb As New CTRLTeltarex.RichTextBoxPrintCtrl With {.Text = "noir "}
        rtb.Select(0, 2)
        ' The colour is set while the first two characters are selected. The selection must be
        ' back to 0..2 after the append, the appended 'rouge' (indexes 5 to 9) must read red, and
        ' 'noir' must stay black.
        rtb.setColor(Color.Red)
        rtb.AppendText("rouge")
        Assert.That(rtb.SelectionStart, [Is].EqualTo(0))
        Assert.That(rtb.SelectionLength, [Is].EqualTo(2))
        rtb.Select(5, 5)
        Assert.That(rtb.SelectionColor.ToArgb(), [Is].EqualTo(Color.Red.ToArgb()))
        rtb.Select(0, 4)
        Assert.That(rtb.SelectionColor.ToArgb(), [Is].EqualTo(Color.Black.ToArgb()))
    End Sub

    <Test>
    Public Sub ResumePainting_EtendALaFinUneSelectionQuiyFinissait()
        ' The selection 1..2 ends at the end of the 3-character text. After 'def' is appended with
        ' painting suspended, resuming must stretch it to the new end: start 1, length 3 + 3 - 1 =
        ' 5.
        Dim rtb As New CTRLTeltarex.RichTextBoxPrintCtrl With {.Text = "abc"}
        rtb.Select(1, 2)
        rtb.SuspendPainting()
        rtb.AppendText("def")
        rtb.ResumePainting()
        Assert.That(rtb.SelectionStart, [Is].EqualTo(1))
        Assert.That(rtb.SelectionLength, [Is].EqualTo(5))
    End Sub
End Class
