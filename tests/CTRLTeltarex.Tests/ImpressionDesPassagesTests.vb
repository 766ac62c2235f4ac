Imports System.Drawing.Printing

<TestFixture>
Public Class ImpressionDesPassagesTests

    ''' <summary>
    ''' Un RTF relu, un mot en maigre puis le même en gras, dans une fenêtre où les lignes sont
    ''' coupées, imprimé comme le traitement de texte l'imprime : le mot en gras prend plus d'encre,
    ''' et la sélection de l'utilisateur reste la sienne sans aucun SelectionChanged (le traitement
    ''' de texte y lit SelectionFont).
    ''' </summary>
    <Test>
    Public Sub Print_ImprimeLeGrasSansToucherLaSelection()
        Using f As New Form With {.Width = 300, .Height = 200}
            Dim rtb As New CTRLTeltarex.RichTextBoxPrintCtrl With {.Dock = DockStyle.Fill}
            f.Controls.Add(rtb)
            f.Show()
            rtb.Rtf = "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0\fs24 MMMM \b MMMM\b0  puis une suite assez longue pour que la fen\'eatre coupe la ligne.\par\par Fin.\par}"
            rtb.Select(3, 4)
            Dim changements As Integer = 0
            AddHandler rtb.SelectionChanged, Sub(s, e)
                                                 changements += 1
                                                 Dim police As Font = rtb.SelectionFont
                                             End Sub
            Dim doc As New PrintDocument
            Dim controleur As New PreviewPrintController
            doc.PrintController = controleur
            Dim suivant As Integer = 0
            AddHandler doc.PrintPage, Sub(s, e)
                                          suivant = rtb.Print(suivant, rtb.TextLength, e)
                                          e.HasMorePages = suivant < rtb.TextLength
                                      End Sub
            doc.Print()

            Assert.That(changements, [Is].EqualTo(0))
            Assert.That({rtb.SelectionStart, rtb.SelectionLength}, [Is].EqualTo({3, 4}))
            ' Les deux premiers mots de la première ligne encrée, séparés par l'espace.
            Dim page As New Bitmap(controleur.GetPreviewPageInfo()(0).Image)
            Dim haut As Integer = 0
            Do While RichTextBoxPrintCtrlTests.Encre(page, 0, page.Width, haut, haut + 1) = 0
                haut += 1
            Loop
            Dim bas As Integer = haut
            Do While RichTextBoxPrintCtrlTests.Encre(page, 0, page.Width, bas, bas + 1) > 0
                bas += 1
            Loop
            Dim mots As New List(Of Integer), x As Integer = 0, vide As Integer = 99
            Do While mots.Count < 3 And x < page.Width
                Dim n As Integer = RichTextBoxPrintCtrlTests.Encre(page, x, x + 1, haut, bas)
                If n > 0 And vide > 3 Then mots.Add(0)
                If n > 0 Then mots(mots.Count - 1) += n : vide = 0 Else vide += 1
                x += 1
            Loop
            Assert.That(mots(1), [Is].GreaterThan(mots(0) * 1.2), String.Join(" ", mots))
        End Using
    End Sub

End Class
