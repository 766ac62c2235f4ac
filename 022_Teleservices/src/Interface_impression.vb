' An abstraction over a drawing surface that lets layout code render text, images, lines and
' rectangles and measure strings without binding to one output target. Brushes come from
' createBrush as clBrush values, and each implementation decides what object getBrush hands back.
' Layout reads the page area through getBounds, getMarginBounds and getTotalSize before placing
' items.
Imports System.Drawing

''' <summary>
''' getBrush returns Object, so the caller and the implementation must agree on the concrete brush
''' type; clBrush itself does no type checking.
''' </summary>
Public Interface clBrush
    Function getBrush() As Object
End Interface

Public Interface clImpression

    Sub drawString(ByVal str As String, ByVal ft As Font, ByVal br As clBrush, ByVal rect As RectangleF)
    Sub drawStringPos(ByVal str As String, ByVal ft As Font, ByVal br As clBrush, ByVal x As Single, ByVal y As Single)
    Sub drawStringFormat(ByVal str As String, ByVal ft As Font, ByVal br As clBrush, ByVal x As Single, ByVal y As Single, ByVal drawFormat As StringFormat)
    Sub drawImage(ByVal img As Image, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single)
    Sub drawLine(ByVal col As Color, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single)
    Sub drawRectangle(ByVal rect As RectangleF, ByVal color1 As Color, ByVal color2 As Color)
    Function getBounds() As RectangleF
    Function getMarginBounds() As RectangleF
    Function getTotalSize() As SizeF
    Function createBrush(ByVal col As Color) As clBrush
    ''' <summary>
    ''' The flag is passed to the implementation. Layout code decides whether a further page
    ''' follows.
    ''' </summary>
    Sub setMorePage(ByVal morePage As Boolean)
    Function measureString(ByVal str As String, ByVal ft As Font) As SizeF
    ''' <summary>
    ''' Unlike measureString, this takes a wrap width and a StringFormat. The height returned can
    ''' then cover text that breaks over several lines within that width.
    ''' </summary>
    Function measureStringFormat(ByVal str As String, ByVal ft As Font, ByVal width As Integer, ByVal format As StringFormat) As SizeF
End Interface
