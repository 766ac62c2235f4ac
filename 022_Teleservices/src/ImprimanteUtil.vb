' Turns RTF text into PDF files by three routes: Spire.Pdf draws the pages and then converts them
' to PDF/A-1a; the "Microsoft Print to PDF" printer is driven by a PrintDocument whose PrintPage
' handler passes each page to an RtfPrinter; or the same printer is fed page images through
' imprImage. The PrintDocument routes share module state. The public entry stores the text in
' rtfToPrint and sets debutImpression to True before calling Print, so the first PrintPage call
' builds and initialises the printer. The last functions wrap the VB6 pixel/twip conversions used
' for all page measurements.
Imports System.Drawing.Printing
Imports System.IO
Imports Spire.Doc
Imports Spire.Doc.Documents
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Module ImprimanteUtil
    ''pdf des liaisons internet 
    ''position dans le fichier en pixel==> on remet en twips 
    Public printerX, printerY, iSauvePositionY As Integer
    Public printerFont As System.Drawing.Font
    Public printerClBrush As clBrush
    ''08/06/2021'''
    '' 03/04/2023: modif couleurs font des CR en noir 
    Public printerPen As Pen = Pens.Black
    '31/12/2022
    Public printerBrush As Brush

    ''' <summary>
    ''' 1440 twips per inch divided by 25.4 mm gives 56.7 twips per millimetre; coeff_twips_mm is
    ''' its inverse, 1/56.7.
    ''' </summary>
    Public Const coeff_mm_twips As Double = 56.7
    Public Const coeff_twips_mm As Double = 0.01763668430335097
    Private Const anInch As Double = 14.4

    Public FlgOrdoDuplicata1page As Boolean = False ''flage pour le duplicata fiche médical ==> rééduc pour impression ordonnace duplicata en 1 page
    ''' <summary>
    ''' getDefaultImprimante fills only the paper size and the four margins, all in twips; every
    ''' other field keeps its default value.
    ''' </summary>
    Public Structure TypeImprimante
        Public NomSection As String
        Public num As Short         ' Numéro de l'imprimante
        Public nom As String        ' Nom de l'imprimante
        Public FontName As String   ' Type de police
        Public FontSize As Short    ' Taille de police
        Public HauteurPapier As Integer '
        Public LargeurPapier As Integer '
        Public MargeHaut As Integer '
        Public MargeBas As Integer  '
        Public MargeGauche As Integer   '
        Public MargeDroite As Integer   '
        Public color As Short       ' Couleur du texte
        Public PaperBin As Short
        Public qualite As Short
        Public zoom As Single
        Public orientation As Short '12/05/2005
        'Declarations utilisées pour les nombres -+ petits que 0
        Public ScaleLeft As Single
        Public ScaleTop As Single
        Public ScaleWidth As Single
        Public ScaleHeight As Single
        Public Largeur As Integer
        Public hauteur As Integer
    End Structure

    ''dimensions et marges de la page en twips
    Public Function getDefaultImprimante(ev As PrintPageEventArgs) As TypeImprimante
        Return New TypeImprimante With {
            .HauteurPapier = CInt(_PixelsToTwipsY(ev.PageBounds.Height)),
            .LargeurPapier = CInt(_PixelsToTwipsX(ev.PageBounds.Width)),
            .MargeGauche = CInt(_PixelsToTwipsX(ev.MarginBounds.Left)),
            .MargeBas = CInt(_PixelsToTwipsY(ev.PageBounds.Height - ev.MarginBounds.Bottom)),
            .MargeDroite = CInt(_PixelsToTwipsX(ev.PageBounds.Width - ev.MarginBounds.Right)),
            .MargeHaut = CInt(_PixelsToTwipsY(ev.MarginBounds.Top))
        }
    End Function

    ''02/04/2019
    ''____________________________________OPERATION_PRELIMINAIRE
    Private Sub PrintPageHandler(ByVal sender As System.Object, ByVal ev As PrintPageEventArgs)
        Dim graph As Graphics = ev.Graphics

        Dim defaults As TypeImprimante = getDefaultImprimante(ev)

        Dim clExtendImpr As New clImpressionStandard
        clExtendImpr.ev = ev

        ' A Static local is shared by every call of this procedure, across documents as well,
        ' until it is replaced below.
        Static ri As RtfPrinter

        If debutImpression Then

            ri = New RtfPrinter
            ri.initialiserImpressionRTF(clExtendImpr, rtfToPrint, SystemFonts.DefaultFont, False)

            ' Cleared so that the following pages of the same job reuse ri instead of restarting
            ' the text.
            debutImpression = False
        End If

        ri.printerY = CInt(_PixelsToTwipsY(clExtendImpr.getBounds.Top))
        ri.max = 0
        ri.imprRTF(clExtendImpr, SystemFonts.DefaultFont, False)

    End Sub

    ''' <summary>
    ''' The PrintPage event cannot receive the text as an argument, so the public entries leave it
    ''' here for the handlers to read.
    ''' </summary>
    Private rtfToPrint As String = "" ''contient la liste des labels

    ''' <summary>
    ''' Must be True before Print is called, otherwise the handler reuses the RtfPrinter left over
    ''' from the previous document.
    ''' </summary>
    Public debutImpression As Boolean = True ''pour le pb de wait sur evPrint

    ''' <summary>
    ''' EM_FORMATRANGE is WM_USER + 57 = 1081, the rich-edit message that lays out a character range
    ''' on a device context. FORMATRANGE, CHARRANGE and RECT mirror its Win32 parameter layout.
    ''' </summary>
    Private Declare Function SendMessageImpr Lib "user32" Alias "SendMessageA" (hWnd As Integer, wMsg As Integer, wParam As Integer, lParam As Integer) As Integer
    Const WM_USER As Integer = 1024
    Const EM_FORMATRANGE As Integer = WM_USER + 57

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
    'directement l'image en tant que support
    Public Function RenderToBitmap(rtfText As String) As System.Drawing.Image()
        'Charge ton texte RTF
        Dim bBuffer = System.Text.Encoding.ASCII.GetBytes(rtfText)
        Dim m As New IO.MemoryStream(bBuffer)
        Dim doc As New Document()
        'converti le texte en image
        DirectCast(doc, Spire.Doc.Document).LoadRtf(DirectCast(m, IO.Stream))
        Return doc.SaveToImages(ImageType.Bitmap)
    End Function

    ''impression du texte RTF dans un document pdf converti en pdfA1A
    Public Sub ImprPdf1A(rtfTexte As String, cheminPdf As String)
        Dim ri As New RtfPrinter
        Dim couleurs As System.Drawing.Color() = Nothing
        Dim infos As RtfPrinter.structureRtf = RtfPrinter.getInfosRtf(rtfTexte, couleurs)
        Dim doc As New Spire.Pdf.PdfNewDocument
        doc.Conformance = Spire.Pdf.PdfConformanceLevel.Pdf_A1A

        ' The X, Y, Width and Height of marges are used as the four margins. For example, 1417
        ' twips / 1.4151261 = 1001.3; at 15 twips per pixel that is 66.75, and minus 6 gives
        ' 60.75.
        If infos.marges.Width > 0.0F And infos.marges.Height > 0.0F Then
            Dim y As Single = 1.4151261F
            doc.PageSettings.SetMargins(CSng(_TwipsToPixelsX(infos.marges.X / y) - 6), CSng(_TwipsToPixelsY(infos.marges.Y / y) - 6), CSng(_TwipsToPixelsX(infos.marges.Width / y) - 6), CSng(_TwipsToPixelsY(infos.marges.Height / y) - 6))
        Else
            doc.PageSettings.SetMargins(70.0F)
        End If
        doc.PageSettings.Size = New System.Drawing.SizeF(595.0F, 842.0F)

        Dim section As Spire.Pdf.PdfSection = doc.Sections.Add()
        Dim clPdf As New clImpressionSpirePDF
        ri.printerY = printerY
        Dim premierePage As Boolean = True
        Do
            ' The check runs before a page is added, so at most 10 pages are kept; the popup
            ' appears only when an eleventh would be needed.
            If section.Pages.Count = 10 Then
                Structures_publiques_services.teleservices_librairie.afficherPopUp("Vous avez dépassé la maximum de page (10), les pages suivantes ne seront pas imprimées", popupErreurType.erreur)
                Exit Do
            End If
            Dim page As Spire.Pdf.PdfPageBase = section.Pages.Add()
            clPdf.page = page
            clPdf.nextPage = False
            If premierePage Then
                ri.initialiserImpressionRTF(clPdf, rtfTexte, SystemFonts.DefaultFont, False)
                premierePage = False
            End If
            ri.printerY = 0
            ri.max = 0
            ri.imprRTF(clPdf, SystemFonts.DefaultFont, False)
        Loop While clPdf.nextPage

        ' Only the first saved stream is converted and written to cheminPdf as PDF/A-1a.
        Dim flux As Stream() = doc.Save(Spire.Pdf.FileFormat.PDF)
        Dim convertor As New Spire.Pdf.Conversion.PdfStandardsConverter(flux(0))
        convertor.ToPdfA1A(cheminPdf)
    End Sub

    ''conversion en pdfA de fichier pdf
    Public Sub convertToPdfA1A(cheminPdf As String)
        Dim convertor As New Spire.Pdf.Conversion.PdfStandardsConverter(cheminPdf)
        convertor.ToPdfA1A(cheminPdf)
    End Sub
    ''essai de conversion de fichier
    Public Sub essaisConversion()
    End Sub
    ''' <summary>
    ''' Returns True even when the page limit cut the output; failures appear as exceptions or
    ''' popups, not as the result.
    ''' </summary>
    Public Function imprimerRTF_PDF_Simple(rtfTexte As String, cheminPdf As String) As Boolean
        essaisConversion()
        ImprPdf1A(rtfTexte, cheminPdf)
        Return True
    End Function
    ''impresion avec Microsoft to PDF
    Public Sub imprimePdfAvecMicrosoft(rtfTexte As String, cheminPdf As String)
        ' Text is drawn with the brush of printerPen, which is black unless another pen was
        ' assigned.
        printerBrush = printerPen.Brush
        rtfToPrint = rtfTexte
        Dim printDocument As New PrintDocument
        '' Set the printer name and printer settings
        With printDocument
            .PrinterSettings = New PrinterSettings
            With .PrinterSettings
                .PrinterName = "Microsoft Print to PDF"
                ' With PrintToFile and PrintFileName set, the driver writes straight to cheminPdf
                ' without asking for a file name.
                .PrintFileName = cheminPdf
                .PrintToFile = True
            End With
            ' PrintDocument margins are in hundredths of an inch, so 70 is 0.7 inch on each side.
            Dim margins As New Margins(70, 70, 70, 70)
            printDocument.DefaultPageSettings.Margins = margins
        End With
        ''Check the printer Settings and if valid, print the PDF
        If printDocument.PrinterSettings.IsValid Then

            debutImpression = True
            AddHandler printDocument.PrintPage, AddressOf PrintPageHandler
            printDocument.Print()
            ' Removing the handler stops it from being attached a second time on the next call,
            ' which would draw every page twice.
            RemoveHandler printDocument.PrintPage, AddressOf PrintPageHandler
            Threading.Thread.Sleep(1000)

        Else
            Structures_publiques_services.teleservices_librairie.afficherPopUp("Microsoft Print to PDF pas disponible !", popupErreurType.erreur)
        End If

    End Sub
    ''02/04/2019
    Private Sub PrintPageHandlerImage(ByVal sender As System.Object, ByVal ev As PrintPageEventArgs)
        ''liste des images dans ev 
        ''une page est une image 
        Dim defaults As TypeImprimante = getDefaultImprimante(ev)
        Dim ri As New RtfPrinter
        Dim clExtendImpr As New clImpressionStandard
        clExtendImpr.ev = ev
        ri.imprImage(clExtendImpr, rtfToPrint, False)


    End Sub
    ''impresion d'une image avec Microsoft to PDF et caia imageA 
    Public Function imprimerImage_PDF_Simple(rtfTexte As String, cheminPdf As String) As Boolean
        printerBrush = printerPen.Brush
        rtfToPrint = rtfTexte

        Dim printDocument As New PrintDocument
        ' Set the printer name and printer settings
        With printDocument
            .PrinterSettings = New PrinterSettings
            With .PrinterSettings
                .PrinterName = "Microsoft Print to PDF"
                .PrintFileName = cheminPdf
                .PrintToFile = True
            End With
            Dim margins As New Margins(50, 50, 50, 50)
            printDocument.DefaultPageSettings.Margins = margins
        End With
        ' Check the printer Settings and if valid, print the PDF
        If printDocument.PrinterSettings.IsValid Then

            debutImpression = True
            AddHandler printDocument.PrintPage, AddressOf PrintPageHandlerImage
            printDocument.Print()

            RemoveHandler printDocument.PrintPage, AddressOf PrintPageHandlerImage
            Threading.Thread.Sleep(1000)
        Else
            Structures_publiques_services.teleservices_librairie.afficherPopUp("Microsoft Print to PDF pas disponible !", popupErreurType.erreur)
        End If
        Return True
    End Function

    ''' <summary>
    ''' The VB6 helpers use the screen's resolution, for example 15 twips per pixel at 96 dpi,
    ''' whatever device is printing.
    ''' </summary>
    Public Function _PixelsToTwipsX(x As Double) As Double
        Return VB6.PixelsToTwipsX(x)
    End Function
    Public Function _PixelsToTwipsY(y As Double) As Double
        Return VB6.PixelsToTwipsY(y)
    End Function
    Public Function _TwipsToPixelsX(x As Double) As Double
        Return VB6.TwipsToPixelsX(x)
    End Function
    Public Function _TwipsToPixelsY(y As Double) As Double
        Return VB6.TwipsToPixelsY(y)
    End Function
    Public Function _TwipsPerPixelX() As Single
        Return VB6.TwipsPerPixelX
    End Function
    Public Function _TwipsPerPixelY() As Single
        Return VB6.TwipsPerPixelY
    End Function
End Module
