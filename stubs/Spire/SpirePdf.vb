' Stand-in for Spire.Pdf and Spire.Doc (commercial libraries not to be had here), with the members
' the tele-services call: a PDF of pages drawn like a Graphics, made with PDFsharp, and an RTF
' document turned into page images by drawing its plain text. PDF/A conformance is asked of
' PDFsharp (SetPdfA); the converter writes the PDF it is given.

Imports System.Drawing
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts

Namespace Spire.Pdf

    Public Enum PdfConformanceLevel
        None
        Pdf_A1B
        Pdf_A1A
    End Enum

    Public Enum FileFormat
        PDF
    End Enum

    Public Class PdfPageSettings
        Public Size As SizeF = New SizeF(595.0F, 842.0F)
        Friend Marges As New RectangleF(0, 0, 0, 0)
        Public Sub SetMargins(ByVal toutes As Single)
            Marges = New RectangleF(toutes, toutes, toutes, toutes)
        End Sub
        Public Sub SetMargins(ByVal gauche As Single, ByVal haut As Single, ByVal droite As Single, ByVal bas As Single)
            Marges = New RectangleF(gauche, haut, droite, bas)
        End Sub
    End Class

    Public Class PdfNewDocument
        Public Conformance As PdfConformanceLevel = PdfConformanceLevel.None
        Public PageSettings As New PdfPageSettings
        Public ReadOnly Sections As New PdfSectionCollection(Me)
        Friend ReadOnly Document As New PdfSharp.Pdf.PdfDocument()

        ''' <summary>
        ''' The document as one PDF stream.
        ''' </summary>
        Public Function Save(ByVal format As FileFormat) As Stream()
            ' Every level other than None gets the same PDFsharp SetPdfA call, so Pdf_A1B and
            ' Pdf_A1A give the same output here, whereas Spire.Pdf produces the two distinct
            ' conformance levels the enum names.
            If Conformance <> PdfConformanceLevel.None Then Document.SetPdfA()
            Dim ms As New MemoryStream()
            Document.Save(ms, False)
            ms.Position = 0
            Return {ms}
        End Function

        Public Sub Close()
            Document.Dispose()
        End Sub
    End Class

    Public Class PdfSectionCollection
        Private ReadOnly doc As PdfNewDocument
        Friend Sub New(ByVal doc As PdfNewDocument)
            Me.doc = doc
        End Sub
        ''' <summary>
        ''' Each call returns a new section that the collection does not keep, so there is no Count
        ''' or indexer over sections as in Spire.Pdf's collection. The pages of every section still
        ''' go into the one PDFsharp document, in the order they are added.
        ''' </summary>
        Public Function Add() As PdfSection
            Return New PdfSection(doc)
        End Function
    End Class

    Public Class PdfSection
        Public ReadOnly Pages As PdfPageCollection
        Friend Sub New(ByVal doc As PdfNewDocument)
            Pages = New PdfPageCollection(doc)
        End Sub
    End Class

    Public Class PdfPageCollection
        Private ReadOnly doc As PdfNewDocument
        Private nombre As Integer
        Friend Sub New(ByVal doc As PdfNewDocument)
            Me.doc = doc
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return nombre
            End Get
        End Property
        Public Function Add() As PdfPageBase
            Dim p As PdfSharp.Pdf.PdfPage = doc.Document.AddPage()
            p.Width = XUnit.FromPoint(doc.PageSettings.Size.Width)
            p.Height = XUnit.FromPoint(doc.PageSettings.Size.Height)
            nombre += 1
            Return New PdfPageBase(p, doc.PageSettings.Marges)
        End Function
    End Class

    Public Class PdfPageBase
        Public ReadOnly Canvas As Graphics.PdfCanvas
        Friend Sub New(ByVal page As PdfSharp.Pdf.PdfPage, ByVal marges As RectangleF)
            Canvas = New Graphics.PdfCanvas(page, marges)
        End Sub
    End Class

    Namespace Graphics

        Public Enum PdfSubSuperScript
            None
            Superscript
            Subscript
        End Enum

        Public Class PdfStringFormat
            Public SubSuperScript As PdfSubSuperScript = PdfSubSuperScript.None
        End Class

        Public Class PdfTrueTypeFont
            Friend ReadOnly Police As XFont
            Public Sub New(ByVal police As Font)
                ResolveurPolices.Installer()
                Dim style As XFontStyleEx = XFontStyleEx.Regular
                If police.Bold Then style = style Or XFontStyleEx.Bold
                If police.Italic Then style = style Or XFontStyleEx.Italic
                Me.Police = New XFont(police.Name, police.SizeInPoints, style)
            End Sub
        End Class

        Public Class PdfSolidBrush
            Friend ReadOnly Pinceau As XSolidBrush
            Public Sub New(ByVal couleur As Color)
                Pinceau = New XSolidBrush(XColor.FromArgb(couleur.ToArgb()))
            End Sub
        End Class

        Public Class PdfPen
            Friend ReadOnly Crayon As XPen
            Public Sub New(ByVal couleur As Color)
                Crayon = New XPen(XColor.FromArgb(couleur.ToArgb()))
            End Sub
        End Class

        Public Class PdfImage
            Friend Contenu As Byte()
            Public Shared Function FromImage(ByVal image As Image) As PdfImage
                Dim ms As New MemoryStream()
                image.Save(ms, Imaging.ImageFormat.Png)
                Return New PdfImage With {.Contenu = ms.ToArray()}
            End Function
        End Class

        ''' <summary>
        ''' The drawing surface of a page, in points from the top left corner of its margins.
        ''' </summary>
        Public Class PdfCanvas
            Private ReadOnly gfx As XGraphics
            Private ReadOnly marges As RectangleF
            Private ReadOnly taille As SizeF

            Friend Sub New(ByVal page As PdfSharp.Pdf.PdfPage, ByVal marges As RectangleF)
                gfx = XGraphics.FromPdfPage(page)
                Me.marges = marges
                taille = New SizeF(CSng(page.Width.Point), CSng(page.Height.Point))
                gfx.TranslateTransform(marges.X, marges.Y)
            End Sub

            Public ReadOnly Property Size As Size
                Get
                    Return Size.Round(taille)
                End Get
            End Property

            Public ReadOnly Property ClientSize As SizeF
                Get
                    Return New SizeF(taille.Width - marges.X - marges.Width, taille.Height - marges.Y - marges.Height)
                End Get
            End Property

            Public Sub DrawString(ByVal s As String, ByVal police As PdfTrueTypeFont, ByVal pinceau As Object, ByVal rect As RectangleF)
                Dim tf As New PdfSharp.Drawing.Layout.XTextFormatter(gfx)
                tf.DrawString(s, police.Police, DirectCast(pinceau, PdfSolidBrush).Pinceau, New XRect(rect.X, rect.Y, rect.Width, Math.Max(rect.Height, police.Police.Height)), XStringFormats.TopLeft)
            End Sub

            Public Sub DrawString(ByVal s As String, ByVal police As PdfTrueTypeFont, ByVal pinceau As Object, ByVal x As Single, ByVal y As Single, Optional ByVal format As PdfStringFormat = Nothing)
                Dim dy As Double = 0
                Dim p As XFont = police.Police
                If format IsNot Nothing AndAlso format.SubSuperScript <> PdfSubSuperScript.None Then
                    p = New XFont(p.FontFamily.Name, p.Size * 0.6, If(p.Bold, XFontStyleEx.Bold, XFontStyleEx.Regular))
                    dy = If(format.SubSuperScript = PdfSubSuperScript.Subscript, police.Police.Size * 0.4, 0)
                End If
                gfx.DrawString(s, p, DirectCast(pinceau, PdfSolidBrush).Pinceau, x, y + dy, XStringFormats.TopLeft)
            End Sub

            Public Sub DrawImage(ByVal image As PdfImage, ByVal x As Single, ByVal y As Single, ByVal largeur As Single, ByVal hauteur As Single)
                Using img As XImage = XImage.FromStream(New MemoryStream(image.Contenu))
                    gfx.DrawImage(img, x, y, largeur, hauteur)
                End Using
            End Sub

            Public Sub DrawLine(ByVal crayon As PdfPen, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
                gfx.DrawLine(crayon.Crayon, x1, y1, x2, y2)
            End Sub

            Public Sub DrawRectangle(ByVal crayon As PdfPen, ByVal rect As RectangleF)
                gfx.DrawRectangle(crayon.Crayon, rect.X, rect.Y, rect.Width, rect.Height)
            End Sub

            Public Sub TranslateTransform(ByVal dx As Single, ByVal dy As Single)
                gfx.TranslateTransform(dx, dy)
            End Sub

            Public Sub RotateTransform(ByVal angle As Single, ByVal centre As PointF)
                gfx.RotateAtTransform(angle, New XPoint(centre.X, centre.Y))
            End Sub
        End Class

        ''' <summary>
        ''' Fonts for PDFsharp outside Windows: the font file whose name holds the family asked
        ''' (spaces removed), in the font folders of the system; DejaVu Sans otherwise.
        ''' </summary>
        Friend Class ResolveurPolices
            Implements IFontResolver
            Private Shared installe As Boolean
            Private Shared ReadOnly fichiers As New List(Of String)

            Friend Shared Sub Installer()
                If installe Then Exit Sub
                installe = True
                For Each dossier As String In {"/usr/share/fonts", "/usr/local/share/fonts", Environment.GetFolderPath(Environment.SpecialFolder.Fonts)}
                    If dossier <> "" AndAlso Directory.Exists(dossier) Then fichiers.AddRange(Directory.GetFiles(dossier, "*.ttf", SearchOption.AllDirectories))
                Next
                If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New ResolveurPolices()
            End Sub

            Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
                Dim nom As String = familyName.Replace(" ", "").ToLowerInvariant()
                Dim candidats = fichiers.Where(Function(f) Path.GetFileNameWithoutExtension(f).ToLowerInvariant().Replace(" ", "").StartsWith(nom)).ToList()
                If candidats.Count = 0 Then candidats = fichiers.Where(Function(f) Path.GetFileNameWithoutExtension(f).ToLowerInvariant().StartsWith("dejavusans")).ToList()
                If candidats.Count = 0 Then candidats = fichiers
                Dim voulu As String = If(bold And italic, "bolditalic", If(bold, "bold", If(italic, "italic", "")))
                Dim choisi As String = candidats.OrderBy(Function(f) Path.GetFileNameWithoutExtension(f).Length).FirstOrDefault(Function(f) Path.GetFileNameWithoutExtension(f).ToLowerInvariant().Replace("-", "").Replace("oblique", "italic").EndsWith(nom & voulu) OrElse (voulu = "" AndAlso Not Path.GetFileNameWithoutExtension(f).ToLowerInvariant().Contains("bold") AndAlso Not Path.GetFileNameWithoutExtension(f).ToLowerInvariant().Contains("oblique") AndAlso Not Path.GetFileNameWithoutExtension(f).ToLowerInvariant().Contains("italic")))
                If choisi Is Nothing Then choisi = candidats.First()
                Return New FontResolverInfo(choisi)
            End Function

            Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
                Return File.ReadAllBytes(faceName)
            End Function
        End Class

    End Namespace

    Namespace Fields
    End Namespace

    Namespace Conversion

        ''' <summary>
        ''' Writes the PDF it is given (made PDF/A by PdfNewDocument) to the path asked.
        ''' </summary>
        Public Class PdfStandardsConverter
            Private ReadOnly contenu As Byte()
            Public Sub New(ByVal flux As Stream)
                Dim ms As New MemoryStream()
                flux.CopyTo(ms)
                contenu = ms.ToArray()
            End Sub
            Public Sub New(ByVal chemin As String)
                contenu = File.ReadAllBytes(chemin)
            End Sub
            Public Sub ToPdfA1A(ByVal chemin As String)
                ' The bytes are written unchanged, whereas Spire.Pdf converts the file to
                ' PDF/A-1A. A PDF saved with Conformance left at None comes out here just as it
                ' went in, without PDF/A, and so does a file read from a path.
                File.WriteAllBytes(chemin, contenu)
            End Sub
        End Class

    End Namespace

End Namespace

Namespace Spire.Doc

    Public Enum ImageType
        Bitmap
        Metafile
    End Enum

    ''' <summary>
    ''' An RTF document, rendered as A4 page images of its text (lines wrapped, 11 pt).
    ''' </summary>
    Public Class Document
        Private texte As String = ""

        Public Sub LoadRtf(ByVal flux As Stream)
            Dim rtf As String = New StreamReader(flux, System.Text.Encoding.GetEncoding("iso-8859-1")).ReadToEnd()
            Using rtb As New Windows.Forms.RichTextBox()
                rtb.Rtf = rtf
                texte = rtb.Text
            End Using
        End Sub

        ''' <summary>
        ''' The type argument is ignored, so every page comes back as a Bitmap even for
        ''' ImageType.Metafile, for which Spire.Doc returns metafile images.
        ''' </summary>
        Public Function SaveToImages(ByVal type As ImageType) As Image()
            Dim pages As New List(Of Image)
            Dim reste As String = texte
            Using police As New Font("DejaVu Sans", 11.0F)
                Do
                    Dim bmp As New Bitmap(827, 1169)
                    Dim zone As New RectangleF(60, 60, 707, 1049)
                    Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                        g.Clear(Color.White)
                        Dim car As Integer, lignes As Integer
                        g.MeasureString(reste, police, zone.Size, StringFormat.GenericTypographic, car, lignes)
                        g.DrawString(reste.Substring(0, car), police, Brushes.Black, zone, StringFormat.GenericTypographic)
                        reste = reste.Substring(car)
                    End Using
                    pages.Add(bmp)
                Loop While reste.Trim().Length > 0
            End Using
            Return pages.ToArray()
        End Function
    End Class

End Namespace
