' Stand-in for Excel's automation objects (Microsoft.Office.Interop.Excel: Application, Workbooks,
' Workbook, Worksheet, Range, Font, Shapes, Shape, ShapeRange), written from the one caller, the
' statistics export: cells set by the code, bold and column widths, a picture pasted from the
' clipboard and scaled. SaveAs writes an Excel 97-2003 workbook (.xls, BIFF8) through NPOI.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Private ReadOnly _classeurs As Workbooks

        Public Sub New()
            _classeurs = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _classeurs
            End Get
        End Property

        Public Property ActiveWorkbook As Workbook

        ''' <summary>What Select last chose: a Range or a Shape.</summary>
        Public Property Selection As Object

        ''' <summary>
        ''' Quit does nothing here, whereas Excel's Quit closes the Excel application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly _application As Application

        Friend Sub New(application As Application)
            _application = application
        End Sub

        Public Function Add() As Workbook
            _application.ActiveWorkbook = New Workbook(_application)
            Return _application.ActiveWorkbook
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _feuille As Worksheet

        Friend Sub New(application As Application)
            _feuille = New Worksheet(application)
        End Sub

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return _feuille
            End Get
        End Property

        Public Sub SaveAs(Filename As Object)
            Dim classeur As New HSSFWorkbook()
            _feuille.Ecrire(classeur)
            Using flux As New IO.FileStream(CStr(Filename), IO.FileMode.Create)
                classeur.Write(flux)
            End Using
        End Sub

        ''' <summary>
        ''' Close does nothing and ignores SaveChanges here, whereas Excel closes the workbook and,
        ''' when SaveChanges is True, saves it first.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
        End Sub
    End Class

    Public Class Worksheet
        Friend ReadOnly Application As Application
        Friend ReadOnly Valeurs As New Dictionary(Of Point, Object)       ' X column, Y row, from 1
        Friend ReadOnly Gras As New HashSet(Of Point)
        Friend ReadOnly Largeurs As New Dictionary(Of Integer, Double)   ' in characters
        Friend ReadOnly Images As New List(Of Shape)
        Friend CelluleActive As New Point(1, 1)
        Private _numeroImage As Integer

        Friend Sub New(application As Application)
            Me.Application = application
            Shapes = New Shapes(Me)
        End Sub

        ''' <summary>
        ''' The name is fixed and read-only in this stub, whereas Excel lets code set a worksheet's
        ''' Name.
        ''' </summary>
        Public ReadOnly Property Name As String = "Feuil1"

        ''' <summary>All the cells; Cells(row, column) is one of them.</summary>
        Public ReadOnly Property Cells As Range
            Get
                ' These bounds are the .xls limits; Excel 2007 and later give a sheet 1048576 rows
                ' and 16384 columns.
                Return New Range(Me, 1, 1, 65536, 256)
            End Get
        End Property

        ''' <summary>The block between two cells.</summary>
        Public Function Range(Cell1 As Object, Cell2 As Object) As Range
            ' Both arguments must be Range objects here, so an address string such as "A1" fails
            ' this cast, whereas Excel accepts it.
            Dim a = DirectCast(Cell1, Range), b = DirectCast(Cell2, Range)
            Return New Range(Me, Math.Min(a.Ligne, b.Ligne), Math.Min(a.Colonne, b.Colonne), Math.Max(a.LigneFin, b.LigneFin), Math.Max(a.ColonneFin, b.ColonneFin))
        End Function

        Public ReadOnly Property Shapes As Shapes

        ''' <summary>Puts the clipboard's picture at the active cell, named "Picture n".</summary>
        Public Sub Paste()
            Dim image = Windows.Forms.Clipboard.GetImage()
            ' A PNG stream is a picture too (Mono's clipboard keeps no bitmap).
            If image Is Nothing AndAlso Windows.Forms.Clipboard.ContainsData("PNG") Then image = Image.FromStream(CType(Windows.Forms.Clipboard.GetData("PNG"), IO.Stream))
            If image Is Nothing Then Throw New InvalidOperationException("Paste method of Worksheet class failed")
            _numeroImage += 1
            Images.Add(New Shape(Me, "Picture " & _numeroImage, New Bitmap(image), CelluleActive))
        End Sub

        Friend Sub Ecrire(classeur As HSSFWorkbook)
            Dim feuille = classeur.CreateSheet(Name)
            Dim styleGras = classeur.CreateCellStyle()
            Dim police = classeur.CreateFont()
            police.Boldweight = CShort(FontBoldWeight.Bold)
            styleGras.SetFont(police)
            Dim cellules = New HashSet(Of Point)(Valeurs.Keys)
            cellules.UnionWith(Gras)
            For Each p In cellules
                Dim ligne = If(feuille.GetRow(p.Y - 1), feuille.CreateRow(p.Y - 1))
                Dim cellule = ligne.CreateCell(p.X - 1)
                Dim valeur As Object = Nothing
                If Valeurs.TryGetValue(p, valeur) AndAlso valeur IsNot Nothing Then
                    ' As Excel does, a text that reads as a number is kept as a number.
                    Dim nombre As Double
                    If TypeOf valeur Is String AndAlso Double.TryParse(CStr(valeur), Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, nombre) Then
                        cellule.SetCellValue(nombre)
                    ElseIf TypeOf valeur Is String OrElse Not TypeOf valeur Is IConvertible Then
                        cellule.SetCellValue(valeur.ToString())
                    ElseIf TypeOf valeur Is Date Then
                        cellule.SetCellValue(CDate(valeur))
                    ElseIf TypeOf valeur Is Boolean Then
                        cellule.SetCellValue(CBool(valeur))
                    Else
                        cellule.SetCellValue(Convert.ToDouble(valeur))
                    End If
                End If
                If Gras.Contains(p) Then cellule.CellStyle = styleGras
            Next
            For Each l In Largeurs
                feuille.SetColumnWidth(l.Key - 1, CInt(l.Value * 256))
            Next
            If Images.Count > 0 Then
                Dim dessin = feuille.CreateDrawingPatriarch()
                For Each s In Images
                    Using png As New IO.MemoryStream
                        s.Image.Save(png, Imaging.ImageFormat.Png)
                        Dim numero = classeur.AddPicture(png.ToArray(), PictureType.PNG)
                        Dim ancre As New HSSFClientAnchor(0, 0, 0, 0, s.Cellule.X - 1, s.Cellule.Y - 1, s.Cellule.X, s.Cellule.Y)
                        dessin.CreatePicture(ancre, numero).Resize(s.EchelleX, s.EchelleY)
                    End Using
                Next
            End If
        End Sub
    End Class

    Public Class Range
        Private ReadOnly _feuille As Worksheet
        Friend ReadOnly Ligne, Colonne, LigneFin, ColonneFin As Integer

        Friend Sub New(feuille As Worksheet, ligne As Integer, colonne As Integer, ligneFin As Integer, colonneFin As Integer)
            _feuille = feuille
            Me.Ligne = ligne : Me.Colonne = colonne : Me.LigneFin = ligneFin : Me.ColonneFin = colonneFin
        End Sub

        ''' <summary>The cell at (row, column) counted from the range's first cell; set, its value.</summary>
        Default Public Property Item(RowIndex As Object, ColumnIndex As Object) As Object
            Get
                Dim l = Ligne + CInt(RowIndex) - 1, c = Colonne + CInt(ColumnIndex) - 1
                Return New Range(_feuille, l, c, l, c)
            End Get
            Set(value As Object)
                _feuille.Valeurs(New Point(Colonne + CInt(ColumnIndex) - 1, Ligne + CInt(RowIndex) - 1)) = value
            End Set
        End Property

        Public Sub [Select]()
            _feuille.CelluleActive = New Point(Colonne, Ligne)
            _feuille.Application.Selection = Me
        End Sub

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Friend Iterator Function Points() As IEnumerable(Of Point)
            For l = Ligne To LigneFin
                For c = Colonne To ColonneFin
                    Yield New Point(c, l)
                Next
            Next
        End Function

        ''' <summary>Width of the range's columns, in characters.</summary>
        Public Property ColumnWidth As Object
            Get
                Dim largeur As Double = 8.43
                ' Only the first column's width is read here, whereas Excel returns Null when the
                ' range's columns differ in width.
                _feuille.Largeurs.TryGetValue(Colonne, largeur)
                Return largeur
            End Get
            Set(value As Object)
                For c = Colonne To ColonneFin
                    _feuille.Largeurs(c) = CDbl(value)
                Next
            End Set
        End Property

        Friend ReadOnly Property Feuille As Worksheet
            Get
                Return _feuille
            End Get
        End Property
    End Class

    Public Class Font
        Private ReadOnly _plage As Range

        Friend Sub New(plage As Range)
            _plage = plage
        End Sub

        Public Property Bold As Object
            Get
                ' A range in which only some cells are bold reads False here, whereas Excel
                ' returns Null.
                Return _plage.Points().All(Function(p) _plage.Feuille.Gras.Contains(p))
            End Get
            Set(value As Object)
                For Each p In _plage.Points()
                    If CBool(value) Then _plage.Feuille.Gras.Add(p) Else _plage.Feuille.Gras.Remove(p)
                Next
            End Set
        End Property
    End Class

    Public Class Shapes
        Private ReadOnly _feuille As Worksheet

        Friend Sub New(feuille As Worksheet)
            _feuille = feuille
        End Sub

        ''' <summary>The shape of that name (or number, from 1).</summary>
        Default Public ReadOnly Property Item(Index As Object) As Shape
            Get
                If TypeOf Index Is String Then
                    For Each s In _feuille.Images
                        If String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return s
                    Next
                    Throw New ArgumentException("The item with the specified name wasn't found: " & CStr(Index))
                End If
                Return _feuille.Images(CInt(Index) - 1)
            End Get
        End Property
    End Class

    ''' <summary>A picture on the sheet; selected, it is also its own ShapeRange.</summary>
    Public Class Shape
        Private ReadOnly _feuille As Worksheet
        Friend ReadOnly Image As Bitmap
        Friend ReadOnly Cellule As Point
        Friend EchelleX As Double = 1, EchelleY As Double = 1

        Friend Sub New(feuille As Worksheet, nom As String, image As Bitmap, cellule As Point)
            _feuille = feuille : Name = nom : Me.Image = image : Me.Cellule = cellule
        End Sub

        Public ReadOnly Property Name As String

        Public Sub [Select]()
            _feuille.Application.Selection = Me
        End Sub

        Public ReadOnly Property ShapeRange As Shape
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Scales the height by Factor, of the size it has now or of the picture's own.</summary>
        Public Sub ScaleHeight(Factor As Single, RelativeToOriginalSize As Object)
            EchelleY = If(CBool(RelativeToOriginalSize), Factor, EchelleY * Factor)
        End Sub

        Public Sub ScaleWidth(Factor As Single, RelativeToOriginalSize As Object)
            EchelleX = If(CBool(RelativeToOriginalSize), Factor, EchelleX * Factor)
        End Sub
    End Class
End Namespace
