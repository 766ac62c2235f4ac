' Stand-in for the VB6 Printer object of Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
' (Printer, Printers and the constants this code names), written from the calls of this code.
' As the single VB6 Printer did, every Printer object draws into one pending document shared by the
' whole process; EndDoc sends it through System.Drawing.Printing.PrintDocument to the printer named
' by DeviceName (here the CUPS queue "PDF", which writes a PDF file into ~/PDF).
' Sizes and positions are in twips unless ScaleMode says otherwise; Width and Height are always
' twips. The origin is the corner of the printable area, moved by ScaleLeft and ScaleTop.
Namespace Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

    ' A module, so that both PrinterObjectConstants.vbPRORLandscape and plain vbPRORLandscape resolve.
    Public Module PrinterObjectConstants
        Public Const vbPRORPortrait As Short = 1
        Public Const vbPRORLandscape As Short = 2
    End Module

    Public Enum ScaleModeConstants As Short
        vbTwips = 1
    End Enum

    Public Enum FillStyleConstants As Short
        vbFSSolid = 0
    End Enum

    Public Module PrinterModule
        ''' <summary>The installed printers, in the order of PrinterSettings.InstalledPrinters.</summary>
        Public ReadOnly Property Printers As PrinterCollection
            Get
                Return New PrinterCollection()
            End Get
        End Property
    End Module

    Public Class PrinterCollection
        Private ReadOnly _noms As New List(Of String)

        Friend Sub New()
            For Each nom As String In PrinterSettings.InstalledPrinters
                _noms.Add(nom)
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _noms.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Printer
            Get
                Return New Printer(_noms(index))
            End Get
        End Property
    End Class

    Public Class Printer
        Private Const TwipsParCentieme As Single = 14.4F   ' 1/100 inch, the unit of PrinterSettings
        Private Const TwipsParUnite As Single = 15.0F       ' the unit the pages are drawn in: 1/96 inch

        ' The pending document: one list of drawing steps per page; Nothing when no document is open.
        Private Shared s_pages As List(Of List(Of Action(Of Graphics)))
        Private Shared s_mesure As Graphics

        Private ReadOnly _reglages As New PrinterSettings
        Private _papier As PaperSize
        Private _police As New Font("Arial", 10)
        Private _x, _y, _scaleLeft, _scaleTop As Single
        Private _scaleMode As Short = ScaleModeConstants.vbTwips
        Private _orientation As Short = PrinterObjectConstants.vbPRORPortrait

        Public Property Copies As Short = 1
        Public Property Duplex As Short = 1
        Public Property ColorMode As Short = 2
        Public Property PrintQuality As Short = -3
        Public Property PaperBin As Short = 7
        Public Property DrawStyle As Short
        Public Property DrawWidth As Short = 1
        Public Property FillStyle As Short = 1
        Public Property FillColor As Integer
        Public Property ForeColor As Integer
        Public Property RightToLeft As Boolean

        ''' <summary>The system's default printer.</summary>
        Public Sub New()
        End Sub

        Friend Sub New(nom As String)
            _reglages.PrinterName = nom
        End Sub

        Public ReadOnly Property DeviceName As String
            Get
                Return _reglages.PrinterName
            End Get
        End Property

        '--- page and scale

        Private Function Papier() As PaperSize
            If _papier Is Nothing Then _papier = _reglages.DefaultPageSettings.PaperSize
            Return _papier
        End Function

        Private ReadOnly Property Paysage As Boolean
            Get
                Return _orientation = PrinterObjectConstants.vbPRORLandscape
            End Get
        End Property

        Public Property Orientation As Short
            Get
                Return _orientation
            End Get
            Set(value As Short)
                If value <> PrinterObjectConstants.vbPRORPortrait AndAlso value <> PrinterObjectConstants.vbPRORLandscape Then Throw New ArgumentException("Orientation")
                _orientation = value
            End Set
        End Property

        ''' <summary>The paper's code (9 is A4), the same numbers as PaperKind.</summary>
        Public Property PaperSize As Short
            Get
                Return CShort(Papier().RawKind)
            End Get
            Set(value As Short)
                For Each p As PaperSize In _reglages.PaperSizes
                    If p.RawKind = value Then _papier = p : Return
                Next
                Throw New ArgumentException("PaperSize")
            End Set
        End Property

        ''' <summary>Width of the sheet, in twips, as oriented.</summary>
        Public Property Width As Integer
            Get
                Return CInt(If(Paysage, Papier().Height, Papier().Width) * TwipsParCentieme)
            End Get
            Set(value As Integer)
                If Paysage Then ChoisirPapier(Papier().Width, value) Else ChoisirPapier(value, Papier().Height)
            End Set
        End Property

        ''' <summary>Height of the sheet, in twips, as oriented.</summary>
        Public Property Height As Integer
            Get
                Return CInt(If(Paysage, Papier().Width, Papier().Height) * TwipsParCentieme)
            End Get
            Set(value As Integer)
                If Paysage Then ChoisirPapier(value, Papier().Height) Else ChoisirPapier(Papier().Width, value)
            End Set
        End Property

        ' Takes the printer's paper of that size (portrait, 1/100 inch) or else a custom one. The
        ' arguments given in 1/100 inch are those read back from the paper; others are twips.
        Private Sub ChoisirPapier(largeur As Integer, hauteur As Integer)
            Dim l = If(largeur = Papier().Width, largeur, CInt(Math.Round(largeur / TwipsParCentieme)))
            Dim h = If(hauteur = Papier().Height, hauteur, CInt(Math.Round(hauteur / TwipsParCentieme)))
            For Each p As PaperSize In _reglages.PaperSizes
                If p.Width = l AndAlso p.Height = h Then _papier = p : Return
            Next
            _papier = New PaperSize("Custom", l, h)
        End Sub

        ' Twips for one unit of the scale.
        Private Function Facteur() As Single
            Select Case _scaleMode
                Case 2 : Return 20.0F
                Case 3 : Return TwipsPerPixelX
                Case 5 : Return 1440.0F
                Case 6 : Return 1440.0F / 25.4F
                Case 7 : Return 1440.0F / 2.54F
                Case Else : Return 1.0F
            End Select
        End Function

        Public Property ScaleMode As Short
            Get
                Return _scaleMode
            End Get
            Set(value As Short)
                _scaleMode = value
                _scaleLeft = 0 : _scaleTop = 0
            End Set
        End Property

        Public Property ScaleLeft As Single
            Get
                Return _scaleLeft
            End Get
            Set(value As Single)
                _scaleLeft = value
            End Set
        End Property

        Public Property ScaleTop As Single
            Get
                Return _scaleTop
            End Get
            Set(value As Single)
                _scaleTop = value
            End Set
        End Property

        ''' <summary>Width of the printable area, in units of the scale.</summary>
        Public ReadOnly Property ScaleWidth As Single
            Get
                Return (Width - 2 * _reglages.DefaultPageSettings.HardMarginX * TwipsParCentieme) / Facteur()
            End Get
        End Property

        ''' <summary>Height of the printable area, in units of the scale.</summary>
        Public ReadOnly Property ScaleHeight As Single
            Get
                Return (Height - 2 * _reglages.DefaultPageSettings.HardMarginY * TwipsParCentieme) / Facteur()
            End Get
        End Property

        Public ReadOnly Property TwipsPerPixelX As Single
            Get
                Dim dpi = _reglages.DefaultPageSettings.PrinterResolution.X
                Return If(dpi > 0, 1440.0F / dpi, 15.0F)
            End Get
        End Property

        Public ReadOnly Property TwipsPerPixelY As Single
            Get
                Dim dpi = _reglages.DefaultPageSettings.PrinterResolution.Y
                Return If(dpi > 0, 1440.0F / dpi, 15.0F)
            End Get
        End Property

        '--- font and text

        Public Property Font As Font
            Get
                Return _police
            End Get
            Set(value As Font)
                _police = value
            End Set
        End Property

        Public Property FontName As String
            Get
                Return _police.Name
            End Get
            Set(value As String)
                _police = New Font(value, _police.SizeInPoints, _police.Style)
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return _police.SizeInPoints
            End Get
            Set(value As Single)
                _police = New Font(_police.FontFamily, value, _police.Style)
            End Set
        End Property

        Public Property FontBold As Boolean
            Get
                Return _police.Bold
            End Get
            Set(value As Boolean)
                _police = New Font(_police, If(value, _police.Style Or FontStyle.Bold, _police.Style And Not FontStyle.Bold))
            End Set
        End Property

        Public Property CurrentX As Single
            Get
                Return _x
            End Get
            Set(value As Single)
                _x = value
            End Set
        End Property

        Public Property CurrentY As Single
            Get
                Return _y
            End Get
            Set(value As Single)
                _y = value
            End Set
        End Property

        Private Shared ReadOnly Property Format As StringFormat
            Get
                Dim f = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
                f.FormatFlags = f.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
                Return f
            End Get
        End Property

        Private Shared Function Mesure() As Graphics
            If s_mesure Is Nothing Then
                s_mesure = Graphics.FromImage(New Bitmap(1, 1))
                s_mesure.PageUnit = GraphicsUnit.Pixel
            End If
            Return s_mesure
        End Function

        ''' <summary>Width of the widest line of the text, in units of the scale.</summary>
        Public Function TextWidth(texte As String) As Single
            Dim plus As Single = 0
            For Each ligne In Lignes(texte)
                If ligne <> "" Then plus = Math.Max(plus, Mesure().MeasureString(ligne, _police, PointF.Empty, Format).Width * 1440 / Mesure().DpiX)
            Next
            Return plus / Facteur()
        End Function

        ''' <summary>Height of the text's lines, in units of the scale.</summary>
        Public Function TextHeight(texte As String) As Single
            Return Lignes(texte).Length * _police.GetHeight(Mesure()) * 1440 / Mesure().DpiY / Facteur()
        End Function

        Private Shared Function Lignes(texte As String) As String()
            Return If(texte, "").Replace(vbCrLf, vbLf).Split(CChar(vbLf))
        End Function

        ''' <summary>Prints the items at CurrentX/CurrentY, then goes to the start of the next line.</summary>
        Public Sub Print(ParamArray items() As Object)
            Sortie(items)
            ALaLigne()
        End Sub

        ''' <summary>Prints the items at CurrentX/CurrentY and stays after them on the same line.</summary>
        Public Sub Write(ParamArray items() As Object)
            Sortie(items)
        End Sub

        Private Sub Sortie(items() As Object)
            For Each item In items
                If TypeOf item Is TabInfo Then
                    Dim colonne = DirectCast(item, TabInfo).Column
                    If colonne >= 1 Then _x = (colonne - 1) * TextWidth("0")
                Else
                    Dim lignes = Printer.Lignes(Texte(item))
                    For i = 0 To lignes.Length - 1
                        If i > 0 Then ALaLigne()
                        Ecrire(lignes(i))
                    Next
                End If
            Next
        End Sub

        Private Shared Function Texte(item As Object) As String
            If item Is Nothing OrElse TypeOf item Is DBNull Then Return ""
            If TypeOf item Is IConvertible Then Return CompilerServices.Conversions.ToString(item)
            Return item.ToString()
        End Function

        Private Sub ALaLigne()
            _y += TextHeight("X")
            _x = 0
        End Sub

        Private Sub Ecrire(texte As String)
            If texte = "" Then Return
            ' Sized in page units (points): a font sized in points is drawn too large on Mono's pages.
            Dim police As New Font(_police.FontFamily, _police.SizeInPoints, _police.Style, GraphicsUnit.World)
            Dim pinceau As New SolidBrush(ColorTranslator.FromOle(ForeColor))
            Dim x = Unites(_x - _scaleLeft), y = Unites(_y - _scaleTop)
            Ajouter(Sub(g) g.DrawString(texte, police, pinceau, x, y, Format))
            _x += TextWidth(texte)
        End Sub

        ''' <summary>Draws a line from (x1, y1) to (x2, y2) in the fore colour, or the colour given.</summary>
        Public Sub Line(x1 As Single, y1 As Single, x2 As Single, y2 As Single, Optional color As Integer = -1)
            Dim crayon As New Pen(ColorTranslator.FromOle(If(color = -1, ForeColor, color)), 0.5F)
            Dim a = Unites(x1 - _scaleLeft), b = Unites(y1 - _scaleTop), c = Unites(x2 - _scaleLeft), d = Unites(y2 - _scaleTop)
            Ajouter(Sub(g) g.DrawLine(crayon, a, b, c, d))
            _x = x2 : _y = y2
        End Sub

        ''' <summary>Draws the picture at its own size with its top left corner at (x, y).</summary>
        Public Sub PaintPicture(picture As Image, x As Single, y As Single)
            Dim image As New Bitmap(picture)
            Dim gauche = Unites(x - _scaleLeft), haut = Unites(y - _scaleTop)
            ' A bitmap made in memory has the screen's 96 dots an inch (Mono gives it 0).
            Dim largeur = image.Width * 96.0F / If(image.HorizontalResolution > 0, image.HorizontalResolution, 96.0F)
            Dim hauteur = image.Height * 96.0F / If(image.VerticalResolution > 0, image.VerticalResolution, 96.0F)
            Ajouter(Sub(g) g.DrawImage(image, gauche, haut, largeur, hauteur))
        End Sub

        ' A length in units of the scale, in the unit the page is drawn in.
        Private Function Unites(valeur As Single) As Single
            Return valeur * Facteur() / TwipsParUnite
        End Function

        '--- document

        Private Shared Sub Ajouter(etape As Action(Of Graphics))
            If s_pages Is Nothing Then s_pages = New List(Of List(Of Action(Of Graphics))) From {New List(Of Action(Of Graphics))}
            s_pages(s_pages.Count - 1).Add(etape)
        End Sub

        ''' <summary>The number of the page being drawn.</summary>
        Public ReadOnly Property Page As Short
            Get
                Return CShort(If(s_pages Is Nothing, 1, s_pages.Count))
            End Get
        End Property

        Public Sub NewPage()
            If s_pages Is Nothing Then s_pages = New List(Of List(Of Action(Of Graphics))) From {New List(Of Action(Of Graphics))}
            s_pages.Add(New List(Of Action(Of Graphics)))
            _x = 0 : _y = 0
        End Sub

        ''' <summary>Drops the pending document.</summary>
        Public Sub KillDoc()
            s_pages = Nothing
            _x = 0 : _y = 0
        End Sub

        ''' <summary>Prints the pending document; a last page left empty by NewPage is not printed.</summary>
        Public Sub EndDoc()
            Dim pages = s_pages
            s_pages = Nothing
            _x = 0 : _y = 0
            If pages Is Nothing Then Return
            If pages.Count > 1 AndAlso pages(pages.Count - 1).Count = 0 Then pages.RemoveAt(pages.Count - 1)
            Using doc As New PrintDocument
                doc.PrintController = New StandardPrintController
                doc.PrinterSettings.PrinterName = DeviceName
                doc.PrinterSettings.Copies = Copies
                If Duplex >= 1 AndAlso Duplex <= 3 Then doc.PrinterSettings.Duplex = CType(Duplex, System.Drawing.Printing.Duplex)
                doc.DefaultPageSettings.PaperSize = Papier()
                doc.DefaultPageSettings.Landscape = Paysage
                doc.DefaultPageSettings.Color = (ColorMode = 2)
                Dim n = 0
                AddHandler doc.PrintPage,
                    Sub(s, e)
                        ' Mono's printer Graphics draws fonts 4/3 too big: at 3/4 of a point a unit, text and
                        ' lines come out at their size, as measured on a 96 dpi Graphics.
                        e.Graphics.PageUnit = GraphicsUnit.Point
                        e.Graphics.Transform = New Drawing2D.Matrix(0.75F, 0, 0, 0.75F, 0, 0)
                        For Each etape In pages(n)
                            etape(e.Graphics)
                        Next
                        n += 1
                        e.HasMorePages = n < pages.Count
                    End Sub
                doc.Print()
            End Using
        End Sub
    End Class
End Namespace
