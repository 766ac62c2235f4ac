Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Suite de basImprimante : conversions millimètres / twips et trait sur l'imprimante.
''' </summary>
Partial Module basImprimante

    ' 1 mm = 56,7 twips.
    Public Const TwipsParMm As Single = 56.7F

    Public Function CvMmTwips(ByVal mm As Single) As Single
        Return mm * TwipsParMm
    End Function

    Public Function CvTwipsMm(ByVal twips As Single) As Single
        Return twips / TwipsParMm
    End Function

    ' Trait de (x1, y1) à (x2, y2) dans l'échelle de l'imprimante, couleur par défaut si omise.
    Public Sub printerLine(ByRef prt As Object, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, Optional ByVal Couleur As Object = Nothing, Optional ByVal Style As String = "")
        If Couleur Is Nothing Then
            prt.Line(x1, y1, x2, y2)
        Else
            prt.Line(x1, y1, x2, y2, CInt(Couleur))
        End If
    End Sub

End Module
