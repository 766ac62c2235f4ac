' Draws text, images, lines and boxes through one clImpression interface onto two targets: a
' System.Drawing printer page and a Spire.PDF page. clImpressionStandard passes each call straight
' to the Graphics of the current PrintPageEventArgs. clImpressionSpirePDF divides incoming
' coordinates by a fixed constant before drawing on a PdfPageBase canvas, and multiplies the page
' size it reports back by that same constant. Each class hands out its own brush wrapper from
' createBrush, and a brush works only with the drawing methods of the class that made it. The
' event args or the page must be set before any draw or measure call, and Option Compare Text
' makes the string tests here ignore case.
Option Compare Text
Imports System.Drawing.Printing
Imports System.Drawing
Imports Spire.Pdf
Imports Spire.Pdf.Graphics
Public Class clImpressionStandard
    Implements clImpression

    Private _ev As System.Drawing.Printing.PrintPageEventArgs
    ''' <summary>
    ''' Must be set for each page before anything is drawn, because every method of this class reads
    ''' its Graphics, margins or HasMorePages. The setter adjusts the Graphics once on each
    ''' assignment.
    ''' </summary>
    Public Property ev As System.Drawing.Printing.PrintPageEventArgs
        Get
            Return _ev
        End Get
        Set(value As System.Drawing.Printing.PrintPageEventArgs)
            _ev = value
            ' Mono's printer Graphics (its clip is empty) places text in points whatever the page unit
            ' and draws fonts 4/3 too big; in points scaled by 0.72, text and lines both go in
            ' hundredths of an inch, the unit of the page's bounds, as measured on a 96 dpi Graphics.
            If value IsNot Nothing AndAlso value.Graphics.VisibleClipBounds.IsEmpty Then
                value.Graphics.PageUnit = GraphicsUnit.Point
                value.Graphics.Transform = New Drawing2D.Matrix(0.72F, 0, 0, 0.72F, 0, 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' br.getBrush returns an Object that is converted to a Brush at run time, so br must come from
    ''' this class's createBrush.
    ''' </summary>
    Sub drawString(str As String, ft As System.Drawing.Font, br As clBrush, rect As System.Drawing.RectangleF) Implements clImpression.drawString
        ev.Graphics.DrawString(str, ft, br.getBrush, rect)
    End Sub

    Sub drawStringFormat(str As String, ft As Font, br As clBrush, x As Single, y As Single, drawFormat As StringFormat) Implements clImpression.drawStringFormat
        ev.Graphics.DrawString(str, ft, br.getBrush, x, y, drawFormat)
    End Sub

    Sub drawStringPos(str As String, ft As System.Drawing.Font, br As clBrush, x As Single, y As Single) Implements clImpression.drawStringPos
        ev.Graphics.DrawString(str, ft, br.getBrush, x, y)
    End Sub

    Sub drawImage(img As System.Drawing.Image, x As Single, y As Single, width As Single, height As Single) Implements clImpression.drawImage
        ev.Graphics.DrawImage(img, x, y, width, height)
    End Sub

    ''' <summary>
    ''' width and height are passed to DrawLine as the line's end point, not as extents. The pen is
    ''' disposed after each line.
    ''' </summary>
    Sub drawLine(col As System.Drawing.Color, x As Single, y As Single, width As Single, height As Single) Implements clImpression.drawLine
        Using linePen As New Pen(col)
            ev.Graphics.DrawLine(linePen, x, y, width, height)
        End Using
    End Sub

    ''' <summary>
    ''' Fills rect with a horizontal gradient from color1 on the left to color2 on the right, with
    ''' no outline.
    ''' </summary>
    Sub drawRectangle(rect As RectangleF, color1 As Color, color2 As Color) Implements clImpression.drawRectangle
        Using myBrush As New Drawing2D.LinearGradientBrush(rect, color1, color2, Drawing2D.LinearGradientMode.Horizontal)
            ev.Graphics.FillRectangle(myBrush, rect)
        End Using
    End Sub

    ''' <summary>
    ''' Setting HasMorePages to True makes the print document raise another PrintPage event, and ev
    ''' then has to be assigned again for that page.
    ''' </summary>
    Sub setMorePage(morePage As Boolean) Implements clImpression.setMorePage
        ev.HasMorePages = morePage
    End Sub

    Function getTotalSize() As SizeF Implements clImpression.getTotalSize
        ' Mono's printer Graphics has an empty clip: the page gives the size there.
        If ev.Graphics.VisibleClipBounds.IsEmpty Then Return ev.PageBounds.Size
        Return ev.Graphics.VisibleClipBounds.Size()
    End Function

    Function createBrush(col As Color) As clBrush Implements clImpression.createBrush
        Return New clBrushStandard(col)
    End Function

    ''' <summary>
    ''' X and Y are the margin origin, while width and height are the gaps between the margin box
    ''' and the page's right and bottom edges. For example, a page right of 850 and a margin right
    ''' of 750 give a width of 100. getMarginBounds builds the same rectangle.
    ''' </summary>
    Function getBounds() As RectangleF Implements clImpression.getBounds
        Return New RectangleF(ev.MarginBounds.X, ev.MarginBounds.Y, ev.PageBounds.Right - ev.MarginBounds.Right, ev.PageBounds.Bottom - ev.MarginBounds.Bottom)
    End Function
    Function getMarginBounds() As RectangleF Implements clImpression.getMarginBounds
        Return New RectangleF(ev.MarginBounds.X, ev.MarginBounds.Y, ev.PageBounds.Right - ev.MarginBounds.Right, ev.PageBounds.Bottom - ev.MarginBounds.Bottom)
    End Function

    Function measureString(str As String, ft As System.Drawing.Font) As SizeF Implements clImpression.measureString
        Return ev.Graphics.MeasureString(str, ft)
    End Function

    Function measureStringFormat(str As String, ft As Font, width As Integer, format As StringFormat) As SizeF Implements clImpression.measureStringFormat
        Return ev.Graphics.MeasureString(str, ft, width, format)
    End Function
End Class

Public Class clBrushStandard
    Implements clBrush

    Dim br As SolidBrush

    Public Sub New(col As System.Drawing.Color)
        br = New SolidBrush(col)
    End Sub
    ''' <summary>
    ''' The brush is returned as Object so both brush kinds can share clBrush, and callers convert
    ''' it back to their library's brush type.
    ''' </summary>
    Public Function getBrush() As Object Implements clBrush.getBrush
        Return br
    End Function
End Class


''' <summary>
''' Draws on one Spire.PDF page, which must be assigned before use. nextPage keeps the last value
''' passed to setMorePage for the code that creates pages.
''' </summary>
Public Class clImpressionSpirePDF
    Implements clImpression
    Public page As PdfPageBase
    Public nextPage As Boolean
    ''' <summary>
    ''' Created lazily on the first measurement and then reused, so text is measured with GDI+ on a
    ''' bitmap sized like the page canvas.
    ''' </summary>
    Private measurementGraphic As Graphics = Nothing


    Sub drawString(str As String, ft As System.Drawing.Font, br As clBrush, rect As System.Drawing.RectangleF) Implements clImpression.drawString
        ' Positions are divided by this constant, so x = 141.51261 lands at 100 on the canvas. The
        ' width is rounded after the division, and the height is passed through unchanged.
        Dim PX2MM As Single = 1.4151261F
        Dim font As New PdfTrueTypeFont(ft)
        page.Canvas.DrawString(str, font, br.getBrush, New RectangleF(rect.X / PX2MM, rect.Y / PX2MM, CInt(rect.Width / PX2MM), CInt(rect.Height)))

    End Sub


    Sub drawStringPos(str As String, ft As System.Drawing.Font, br As clBrush, x As Single, y As Single) Implements clImpression.drawStringPos
        Dim PX2MM As Single = 1.4151261F
        Dim font As New PdfTrueTypeFont(ft)
        Dim format As PdfStringFormat = Nothing
        ' Only the first character decides. An empty string or a leading space skips the check,
        ' while a leading superscript or subscript character gets the whole string converted to
        ' normal characters and drawn with the matching PdfStringFormat.
        If str.Length > 0 AndAlso str(0) <> " " Then
            If RtfPrinter.superscriptChr.Contains(str(0)) Then
                str = RtfPrinter.SuperscriptToNormal(str)
                format = New PdfStringFormat
                format.SubSuperScript = PdfSubSuperScript.Superscript
            ElseIf RtfPrinter.lowerscriptChr.Contains(str(0)) Then
                str = RtfPrinter.LowerscriptToNormal(str)
                format = New PdfStringFormat
                format.SubSuperScript = PdfSubSuperScript.Subscript
            End If
        End If
        If format Is Nothing Then
            page.Canvas.DrawString(str, font, br.getBrush, x / PX2MM, y / PX2MM)
        Else
            page.Canvas.DrawString(str, font, br.getBrush, x / PX2MM, y / PX2MM, format)
        End If
    End Sub

    Sub drawStringFormat(str As String, ft As Font, br As clBrush, x As Single, y As Single, drawFormat As StringFormat) Implements clImpression.drawStringFormat
        ' A whitespace-only string in the Code 128 font draws nothing, and the font name test
        ' ignores case.
        If ft.Name = "Code 128" Then If Trim(str).Length = 0 Then Exit Sub

        Dim format As PdfStringFormat = Nothing
        If str.Length > 0 AndAlso str(0) <> " " Then
            If RtfPrinter.superscriptChr.Contains(str(0)) Then
                str = RtfPrinter.SuperscriptToNormal(str)
                format = New PdfStringFormat
                format.SubSuperScript = PdfSubSuperScript.Superscript
            ElseIf RtfPrinter.lowerscriptChr.Contains(str(0)) Then
                str = RtfPrinter.LowerscriptToNormal(str)
                format = New PdfStringFormat
                format.SubSuperScript = PdfSubSuperScript.Subscript
            End If
        End If

        Dim PX2MM As Single = 1.4151261F
        Dim font As New PdfTrueTypeFont(ft)
        ' The bitwise And is nonzero when DirectionVertical is set, which counts as True. The
        ' canvas is then shifted 10 units right and turned 90 degrees about the text start.
        If drawFormat.FormatFlags And StringFormatFlags.DirectionVertical Then
            page.Canvas.TranslateTransform(10, 0)
            page.Canvas.RotateTransform(90, New PointF(x / PX2MM, y / PX2MM))
        End If
        If format Is Nothing Then
            page.Canvas.DrawString(str, font, br.getBrush, x / PX2MM, y / PX2MM)
        Else
            page.Canvas.DrawString(str, font, br.getBrush, x / PX2MM, y / PX2MM, format)
        End If
        ' Undoes the rotation and then the shift, in reverse order, so later drawing on the same
        ' canvas is not rotated.
        If drawFormat.FormatFlags And StringFormatFlags.DirectionVertical Then
            page.Canvas.RotateTransform(-90, New PointF(x / PX2MM, y / PX2MM))
            page.Canvas.TranslateTransform(-10, 0)
        End If
    End Sub

    Sub drawImage(img As System.Drawing.Image, x As Single, y As Single, width As Single, height As Single) Implements clImpression.drawImage
        Dim PX2MM As Single = 1.4151261F
        ' Position and size are divided by the constant and rounded to integers, so images snap to
        ' whole canvas units.
        page.Canvas.DrawImage(PdfImage.FromImage(img), CInt(x / PX2MM), CInt(y / PX2MM), CInt(width / PX2MM), CInt(height / PX2MM)) '1,415126
    End Sub

    Sub drawLine(col As System.Drawing.Color, x As Single, y As Single, width As Single, height As Single) Implements clImpression.drawLine
        Dim PX2MM As Single = 1.4151261F
        page.Canvas.DrawLine(New PdfPen(col), x / PX2MM, y / PX2MM, width / PX2MM, height / PX2MM)
    End Sub


    Sub drawRectangle(rect As RectangleF, color1 As Color, color2 As Color) Implements clImpression.drawRectangle
        Dim PX2MM As Single = 1.4151261F
        ' Only the outline is stroked, with a pen of color1.
        page.Canvas.DrawRectangle(New PdfPen(color1), New RectangleF(rect.X / PX2MM, rect.Y / PX2MM, rect.Width / PX2MM, rect.Height / PX2MM))
    End Sub

    Sub setMorePage(morePage As Boolean) Implements clImpression.setMorePage
        nextPage = morePage
    End Sub

    Function getTotalSize() As SizeF Implements clImpression.getTotalSize
        Dim PX2MM As Single = 1.4151261F
        ' Multiplies by the same constant the draw methods divide by, so a caller that draws up to
        ' this size reaches exactly the canvas edges.
        Return New SizeF(page.Canvas.Size.Width * PX2MM, page.Canvas.Size.Height * PX2MM)

    End Function

    Function createBrush(col As Color) As clBrush Implements clImpression.createBrush
        Return New clBrushSpirePDF(col)
    End Function

    Function getBounds() As RectangleF Implements clImpression.getBounds
        ' On PDF pages this is an empty rectangle at the origin.
        Return New RectangleF(0, 0, 0, 0)
    End Function

    Function getMarginBounds() As RectangleF Implements clImpression.getMarginBounds
        ' The gap between the canvas size and the client size is the total margin on each axis.
        ' Half of it plus a fixed offset gives both the origin and the extent. For example, a
        ' width gap of 80 gives X = 46 and width 46, and a height gap of 60 gives Y = 36 and
        ' height 40.
        Dim upperLeft As Single = page.Canvas.Size.Width - page.Canvas.ClientSize.Width
        Dim downRight As Single = page.Canvas.Size.Height - page.Canvas.ClientSize.Height
        Return New RectangleF(upperLeft / 2 + 6, downRight / 2 + 6, upperLeft / 2 + 6, downRight / 2 + 10)
    End Function

    Function measureString(str As String, ft As System.Drawing.Font) As SizeF Implements clImpression.measureString
        Dim cps As SizeF
        If (measurementGraphic Is Nothing) Then
            Dim measurementImage As Image = New Bitmap(page.Canvas.Size.Width, page.Canvas.Size.Height)
            measurementGraphic = Graphics.FromImage(measurementImage)
        End If
        cps = measurementGraphic.MeasureString(str, ft)
        ' The measured width is enlarged by the factor 1.085, so 100 becomes 108.5, while the
        ' height stays as measured.
        cps.Width = cps.Width * 1.085
        Return cps
    End Function

    Function measureStringFormat(str As String, ft As Font, width As Integer, format As StringFormat) As SizeF Implements clImpression.measureStringFormat
        Dim cps As SizeF
        If (measurementGraphic Is Nothing) Then
            Dim measurementImage As Image = New Bitmap(page.Canvas.Size.Width, page.Canvas.Size.Height)
            measurementGraphic = Graphics.FromImage(measurementImage)
        End If
        ' Wraps the text within width using format, then scales the width as measureString does.
        cps = measurementGraphic.MeasureString(str, ft, width, format)
        cps.Width = cps.Width * 1.085
        Return cps
    End Function
End Class

''' <summary>
''' Wraps a PdfSolidBrush so Spire drawing calls get the brush type they take. Only
''' clImpressionSpirePDF methods can use it.
''' </summary>
Public Class clBrushSpirePDF
    Implements clBrush

    Dim br As PdfSolidBrush

    Public Sub New(col As System.Drawing.Color)
        br = New PdfSolidBrush(col)
    End Sub
    Public Function getBrush() As Object Implements clBrush.getBrush
        Return br
    End Function
End Class
