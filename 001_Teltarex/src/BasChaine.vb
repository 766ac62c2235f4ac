' Shared text helpers: padding and alignment, size and price formatting, plural markers, accent
' stripping, splitting, a Code 128 string builder, and zlib compression packed into a
' separator-framed string. The print routines pass text through JustifieChaine or
' JustifieChaine_new, which split it on CrLf, prefix the first lines, and break long lines at
' spaces using widths from basImprimante.measurementGraphics. ImprimeChaineNewPrinter reads and
' advances the shared printerX/printerY position. CompresseChaine and CompresseChaineAvecSep1 each
' write one layout, and DeCompresseChaine recognises both by their first character; any other text
' comes back unchanged. Option Compare Text makes the plain string comparisons and InStr calls
' here ignore case.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Imports Teleservices.StringUtil
Imports Teleservices.ImprimanteUtil
Imports Teleservices.fonctionsCommunes
Imports Printer = Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer


Module BasChaine


    ''' <summary>
    ''' zlib compression. destLen goes in as the capacity of the dest buffer and comes back as the
    ''' number of bytes written, which is why zzzCompresseString trims the result with Mid(s, 1, l).
    ''' </summary>
    Public Declare Function compress2 Lib "zlib.dll" (ByVal dest As String, ByRef destLen As Integer, ByVal src As String, _
                    ByVal srcLen As Integer, ByVal Level As Short) As Integer

    ''' <summary>
    ''' zlib decompression, with the same dest/destLen in-out pattern as compress2.
    ''' zzzDeCompresseString sizes dest from the stored original length.
    ''' </summary>
    Public Declare Function uncompress Lib "zlib.dll" (ByVal dest As String, ByRef destLen As Integer, ByVal src As String, _
                    ByVal srcLen As Integer) As Integer

    ''' <summary>
    ''' One-character separator; it is not assigned in this module.
    ''' </summary>
    Public SepTableau As New VB6.FixedLengthString(1)
    ''' <summary>
    ''' One-character separator. CompresseChaine places it around each field of its output, and
    ''' DeCompresseChaine uses a leading SepCompress to recognise that layout.
    ''' </summary>
    Public SepCompress As New VB6.FixedLengthString(1)
    ''' <summary>
    ''' CrLf is not assigned here, yet the justify routines and SupprimeCrlf split on it, so it must
    ''' hold the line break before those are called.
    ''' </summary>
    Public CrLf As String
    Public Lf As String
    Public Tabul As String
    '
    Public Const DateEuro As String = "01/01/2002"
    ''' <summary>
    ''' Chooses the € or F suffix in PrixCadre when neither a date nor a currency gives a unit.
    ''' </summary>
    Public FlgPhaseEuro As Boolean
    ''' <summary>
    ''' Phase identifiers; only the unit identifiers below are used in this module.
    ''' </summary>
    Public Const IdPhaseForceUnite As Short = -1, IdPhaseFranc As Short = 0, IdPhaseEuro As Short = 2
    ''' <summary>
    ''' CalculIdUnite returns these. PrixCadre compares against the literals 1 and 2, so IdUniteEuro
    ''' and IdUniteFranc must keep those values.
    ''' </summary>
    Public Const IdUniteJour As Short = 0, IdUniteEuro As Short = 1, IdUniteFranc As Short = 2, IdUniteIndeterminee As Short = 3
    '
    Public Sub CopieMemoireChaine(ByRef AdDebutZoneMem As Integer, ByRef TailleZoneMem As Integer, ByRef Chaine As String)

        ' Filling with spaces gives Chaine the exact length the memory copy writes into.
        Chaine = StrDup(TailleZoneMem, " ")
        CopyMemString(Chaine, AdDebutZoneMem, TailleZoneMem)

    End Sub
    '
    Public Sub CopieMemoireTableauByte(ByRef AdDebutZoneMem As Integer, ByRef TailleZoneMem As Integer, ByRef tableau() As Byte)

        ' The array is sized to exactly TailleZoneMem bytes and the copy starts at element 0. With
        ' a size of 0 the array is empty and element 0 does not exist.
        ReDim tableau(TailleZoneMem - 1)
        CopyMemTableauByte(tableau(0), AdDebutZoneMem, TailleZoneMem)

    End Sub
    '
    Public Function ChaineCaractere(ByRef s As String, ByRef n As Short) As String

        Dim kk As Short
        Dim ss As String
        '
        ss = ""
        ' Concatenates s n times; n of 0 or less gives "". ChaineCarac does the same with ByVal
        ' arguments.
        For kk = 1 To n
            ss = ss & s
        Next kk
        ChaineCaractere = ss
        '
    End Function
    '
    Public Function CtrlSepDeci(ByRef Valeur As Object) As Object

        Dim iPt, i As Short
        Dim c As String

        Dim ss As String
        CtrlSepDeci = Valeur
        '
        ss = Valeur
        ' Only digits and the two decimal separators are allowed. Any other character, such as a
        ' sign or a space, ends the loop early and Valeur comes back untouched.
        For i = 1 To Len(ss)
            c = Mid(ss, i, 1)
            If c <> StringUtil.SepDeci And c <> StringUtil.AutreSepDeci _
                    And Not (Asc(c) >= 48 And Asc(c) <= 57) Then
                Exit For
            End If
        Next i
        If i > Len(ss) Then
            '
            Do
                ' Each AutreSepDeci becomes SepDeci, one per pass. If the separator is the first
                ' character, a "0" is added and the next pass replaces it. For example, with
                ' AutreSepDeci "," and SepDeci ".", ",5" becomes "0,5" and then "0.5".
                iPt = InStr(ss, StringUtil.AutreSepDeci, CompareMethod.Text)
                If iPt = 0 Then Exit Do
                If iPt = 1 Then
                    ss = "0" & ss
                Else
                    ss = Left(ss, iPt - 1) & StringUtil.SepDeci _
                            & Mid(ss, iPt + 1)
                End If
            Loop
            ' The normalised text is converted back to Valeur's own type. For an unexpected type
            ' the text is returned and its type code is shown in a message box.
            Select Case VarType(Valeur)
                Case VariantType.String
                    CtrlSepDeci = ss
                Case VariantType.Byte
                    CtrlSepDeci = CByte(ss)
                Case VariantType.Short
                    CtrlSepDeci = CShort(ss)
                Case VariantType.Integer
                    CtrlSepDeci = CInt(ss)
                Case VariantType.Single
                    CtrlSepDeci = CSng(ss)
                Case VariantType.Double
                    CtrlSepDeci = CDbl(ss)
                Case Else
                    CtrlSepDeci = ss
                    MsgBox("VarType(valeur): " & VarType(Valeur))
            End Select
            '
        End If

    End Function
    '
    Public Function AffichageEnGo(ByRef TailleEnOctet As Long, Optional ByRef NbDecimal As Object = 0) As String

        Dim j As Short
        Dim d As Decimal
        Dim fmt As String
        '
        d = TailleEnOctet
        ' Each unit of NbDecimal adds one "0" after a decimal point. NbDecimal 2 gives "# ##0.00
        ' Go".
        fmt = "# ##0"
        If NbDecimal > 0 Then
            fmt = fmt & "."
            For j = 1 To CShort(NbDecimal)
                fmt = fmt & "0"
            Next j
        End If
        fmt = fmt & " Go"
        ' Bytes are divided by 1024 three times. 1610612736 bytes with NbDecimal 1 gives 1.5
        ' followed by " Go", with the decimal mark of the current culture.
        AffichageEnGo = VB6.Format((d / 1024) / 1024 / 1024, fmt)
        '
    End Function
    '
    Public Function ImprimeChainenew(ByRef graph As Graphics, f As Font, p As Pen, ByRef x As Single, ByRef y As Single, ByRef sImprime As String, ByRef c As Object,
                                     Optional ByRef Tab1Ligne As Short = 0, Optional ByRef RetraitLigne As Short = 0,
                                     Optional ByRef height_max As Single = 0) As Boolean
        ' c goes to JustifieChaine as the control, and WidthMax is left at 0. Text is drawn at (x,
        ' y) with the pen's brush.
        graph.DrawString(JustifieChaine(sImprime, f, c, Tab1Ligne, RetraitLigne), f, p.Brush, x, y)
        ' The caret returns to the left edge, and y moves down by the measured height of the same
        ' justified text, ready for the next call. The function's Boolean value is never set.
        x = 0
        y = y + graph.MeasureString(JustifieChaine(sImprime, f, c, Tab1Ligne, RetraitLigne), f).Height
    End Function

    '
    Public Function ImprimeChaine(ByRef sImprime As String, ByRef c As Object, Optional ByRef Tab1Ligne As Short = 0, Optional ByRef RetraitLigne As Short = 0, Optional ByRef height_max As Single = 0) As Boolean
    End Function
    '
    Public Function ImprimeChainePrinterprinter(ByRef pr As Printer, ByRef Chaine As String,
                                      ByRef Imprimante As ImprimanteUtil.TypeImprimante,
                                      Optional ByRef Tab1Ligne As Short = 0, Optional ByRef RetraitLigne As Short = 0,
                                      Optional ByRef height_max As Single = 0, Optional ByRef FlgCrLfALaFin As Boolean = False) As Boolean
        '
        Dim w_max As Single, h_max As Single
        Dim sImprime As String

        ' Usable width is the printer's Largeur less the gap between the printer's ScaleLeft and
        ' the layout's ScaleLeft.
        w_max = Imprimante.Largeur - (-pr.ScaleLeft + Imprimante.ScaleLeft)
        ' h_max stays 0, which means no height limit, unless height_max is given. It is then the
        ' room left below pr.CurrentY.
        If height_max > 0 Then
            h_max = height_max - pr.CurrentY
        End If
        sImprime = JustifieChaine(Chaine, pr.Font, pr, Tab1Ligne, RetraitLigne, w_max, h_max)
        ' Print ends the line after the text; Write leaves the print position after it.
        If FlgCrLfALaFin Then pr.Print(sImprime) Else pr.Write(sImprime)


    End Function
    '
    Public Function ImprimeChaineNewPrinter(ByRef ev As PrintPageEventArgs, ByRef graphic As Graphics, ByRef Chaine As String, ByRef Imprimante As ImprimanteUtil.TypeImprimante,
                                      pourMesure As Boolean, Optional ByRef Tab1Ligne As Short = 0, Optional ByRef RetraitLigne As Short = 0,
                                      Optional ByRef height_max As Single = 0, Optional ByRef FlgCrLfALaFin As Boolean = False) As Boolean
        '
        Dim w_max As Single, h_max As Single
        Dim sImprime As String

        ' All positions here are in twips: the width left from printerX to the right margin.
        ' printerX, printerY, printerFont and printerBrush are shared print state.
        w_max = Imprimante.Largeur - printerX - Imprimante.MargeDroite
        If (height_max > 0) Then
            h_max = height_max - printerY
        End If

        ' ev is passed only for its page width.
        sImprime = JustifieChaine_new(Chaine, printerFont, ev, Tab1Ligne, RetraitLigne, w_max, h_max)
        If FlgCrLfALaFin Then sImprime = sImprime & vbCrLf
        ' With pourMesure the text is not drawn, but printerY still advances below, so a caller
        ' can find a block's height before printing it.
        If Not pourMesure Then
            graphic.DrawString(sImprime, printerFont, printerBrush, ImprimanteUtil._TwipsToPixelsX(printerX) + ImprimanteUtil._TwipsToPixelsX(Imprimante.ScaleLeft), ImprimanteUtil._TwipsToPixelsY(printerY))
        End If
        ' The drawn height is measured in pixels and converted to twips, so printerY stays in the
        ' same unit as the layout values.
        printerY = printerY + ImprimanteUtil._PixelsToTwipsY(graphic.MeasureString(sImprime, printerFont).Height)

    End Function
    '
    Public Sub CopieFont(ByRef ControleOrigine As Object, ByRef ControleDestination As Object)

        Dim rd As Object
        '
        On Error Resume Next
        ' rd refers to the same control. Because of On Error Resume Next, a control without a
        ' Font, or a change that fails, is skipped without a message.
        rd = ControleDestination
        rd.Font = VB6.FontChangeName(rd.Font, ControleOrigine.Font.Name)
        rd.Font = VB6.FontChangeBold(rd.Font, ControleOrigine.Font.Bold)
        rd.Font = VB6.FontChangeItalic(rd.Font, ControleOrigine.Font.Italic)
        rd.Font = VB6.FontChangeSize(rd.Font, ControleOrigine.Font.SizeInPoints)
        rd.Font = VB6.FontChangeStrikeout(rd.Font, ControleOrigine.Font.Strikeout)
        rd.Font = VB6.FontChangeUnderline(rd.Font, ControleOrigine.Font.Underline)
        rd.Font = VB6.FontChangeGdiCharSet(rd.Font, ControleOrigine.Font.GdiCharSet)
        rd = Nothing
        '
    End Sub
    ''' <summary>
    ''' One shared PictureBox. Each call to either justify routine gives it a new font and width.
    ''' </summary>
    Private pmesurePicture As PictureBox = New PictureBox()

    Public Function JustifieChaine_new(ByRef Chaine As String, ByRef ft As Font, ByRef ev As PrintPageEventArgs,
                                   Optional ByRef TabDebutLigne As Short = 0, Optional ByRef RetraitAutreLigne As Short = 0,
                                   Optional ByRef WidthMax As Single = 0, Optional ByRef HeightMax As Single = 0) As String

        Dim WidthMaxInt As Integer
        JustifieChaine_new = Chaine
        '
        Try
            Dim i, j, k, kk, lenm, lenmax As Short

            Dim s() As String
            Dim ss, sp1, sp2 As String
            Dim SepLigne As Short
            Dim HeightTotal As Single

            ' sp1 prefixes the first line of each paragraph. A TabDebutLigne of 3 gives three
            ' spaces, -1 gives "-", and -4 gives two spaces then "- ". The prefix is always
            ' |TabDebutLigne| characters long.
            sp1 = Space(Math.Abs(TabDebutLigne))
            If TabDebutLigne = -1 Then sp1 = "-"
            If TabDebutLigne < -1 Then sp1 = Mid(sp1, 1, -TabDebutLigne - 2) & "- "
            sp2 = ""
            ' sp2 indents the continuation lines made by word breaking. TabDebutLigne -4 with
            ' RetraitAutreLigne 2 gives six spaces.
            If Math.Abs(TabDebutLigne) + RetraitAutreLigne > 0 Then sp2 = Space(Math.Abs(TabDebutLigne) + RetraitAutreLigne)

            With pmesurePicture
                .Font = printerFont
                .Width = ImprimanteUtil._TwipsToPixelsX(ImprimanteUtil._PixelsToTwipsX(ev.PageBounds.Width))
                ' WidthMaxInt stays 0 when no width is given. No prefix then measures below 0, so
                ' no line is broken.
                If WidthMax <> 0 Then WidthMaxInt = CInt(WidthMax)
            End With
            '
            ss = sp1 & Chaine
            ' The text is split on CrLf into s. Every piece after a break also gets sp1, and a
            ' piece that is only sp1 becomes "".
            ReDim s(0)
            s(0) = ss
            Do
                ss = s(UBound(s))
                SepLigne = InStr(ss, CrLf, CompareMethod.Text)
                If SepLigne = 0 Then Exit Do
                s(UBound(s)) = Left(ss, SepLigne - 1)
                If s(UBound(s)) = sp1 Then
                    s(UBound(s)) = ""
                End If
                ReDim Preserve s(UBound(s) + 1)
                ' After a trailing CrLf the new last slot is left empty.
                If SepLigne + 2 <= Len(ss) Then s(UBound(s)) = sp1 & Mid(ss, SepLigne + 2)
            Loop
            JustifieChaine_new = ""
            j = 0
            HeightTotal = 0
            Do
                ' An empty piece is skipped because "" equals vbNullString here. Blank lines
                ' between two CrLf therefore produce no output line.
                If s(j) <> vbNullString Then
                    If ImprimanteUtil._PixelsToTwipsX(basImprimante.measurementGraphics.MeasureString(s(j), ft).Width) > WidthMaxInt Then
                        'chercher a casser la chaine dans le reste de la ligne
                        lenm = Len(s(j))
                        For kk = lenm To 1 Step -1
                            ' Takes the longest prefix that fits, then moves the break back to the
                            ' last space that follows some text, which is dropped. With no such space the word is cut at kk.
                            If ImprimanteUtil._PixelsToTwipsX(basImprimante.measurementGraphics.MeasureString(Left(s(j), kk), ft).Width) < WidthMaxInt Then
                                'chercher s'il y a un blanc en arriere
                                For i = kk To 1 Step -1
                                    If Mid(s(j), i, 1) = " " And Trim(Left(s(j), i)) <> "" Then Exit For
                                Next i
                                ' i is the last character kept on this line, and k is where the
                                ' rest starts. With no usable space, the word is cut at kk. For
                                ' "abc def" with "abc de" fitting, the space at 4 gives i = 3 and
                                ' k = 5, so "abc" stays and "def" moves down.
                                If i = 0 Then
                                    i = kk
                                    k = kk + 1
                                Else
                                    i = i - 1
                                    k = i + 2
                                End If
                                ' Later entries shift down one slot so the remainder can sit at j
                                ' + 1. On the next pass the loop reaches it and breaks it again if
                                ' it is still too wide.
                                ReDim Preserve s(UBound(s) + 1)
                                For lenmax = UBound(s) - 1 To j + 1 Step -1
                                    s(lenmax + 1) = s(lenmax)
                                Next lenmax
                                ' The remainder is indented with sp2, and the space at the break
                                ' is dropped.
                                s(j + 1) = sp2 & Mid(s(j), k)
                                s(j) = Mid(s(j), 1, i)
                                Exit For
                            End If
                        Next kk
                    End If
                    ' Heights add up per kept line. The first line that would pass HeightMax, and
                    ' all lines after it, are left out.
                    HeightTotal = HeightTotal + ImprimanteUtil._PixelsToTwipsY(basImprimante.measurementGraphics.MeasureString(s(j), ft).Height)
                    If HeightMax > 0 And HeightTotal > HeightMax Then Exit Do
                    ' The separator depends on j, not on whether output exists yet. When s(0) was
                    ' skipped, the result starts with CrLf.
                    If j > 0 Then JustifieChaine_new = JustifieChaine_new & CrLf
                    JustifieChaine_new = JustifieChaine_new & s(j)
                End If
                j = j + 1
                If j > UBound(s) Then Exit Do
            Loop
        Catch ex As Exception
            ' On error the text built so far is returned. StopDev is called with an empty message.
            Dim s_ As String
            '
            s_ = ""
            StopDev(s_)
        End Try
    End Function
    Public Function JustifieChaine(ByRef Chaine As String, ByRef ft As Font, ByRef Controle As Object,
                                   Optional ByRef TabDebutLigne As Short = 0, Optional ByRef RetraitAutreLigne As Short = 0,
                                   Optional ByRef WidthMax As Single = 0, Optional ByRef HeightMax As Single = 0) As String

        ' Same splitting, prefixing and breaking as JustifieChaine_new, but the measuring box
        ' takes its font and width from Controle.
        JustifieChaine = Chaine
        '
        On Error GoTo L1
        Dim WidthMaxInt As Integer
        Dim i, j, k, kk, lenm, lenmax As Short

        Dim s() As String
        Dim ss, sp1, sp2 As String
        Dim SepLigne As Short
        Dim HeightTotal As Single

        sp1 = Space(Math.Abs(TabDebutLigne))
        If TabDebutLigne = -1 Then sp1 = "-"
        If TabDebutLigne < -1 Then sp1 = Mid(sp1, 1, -TabDebutLigne - 2) & "- "
        sp2 = ""
        If Math.Abs(TabDebutLigne) + RetraitAutreLigne > 0 Then sp2 = Space(Math.Abs(TabDebutLigne) + RetraitAutreLigne)

        With pmesurePicture
            CopieFont(Controle, pmesurePicture)
            .Width = ImprimanteUtil._TwipsToPixelsX(ImprimanteUtil._PixelsToTwipsX(Controle.Width))
            ' A multi-line TextBox loses 350 twips of width. Any other control keeps its full
            ' width.
            Select Case TypeName(Controle)
                Case "TextBox"
                    If Controle.MultiLine = False Then Exit Select
                    .Width = ImprimanteUtil._TwipsToPixelsX(ImprimanteUtil._PixelsToTwipsX(.Width) - 350)
            End Select
            If WidthMax <> 0 Then WidthMaxInt = CInt(WidthMax)
        End With
        '
        ss = sp1 & Chaine
        ReDim s(0)
        s(0) = ss
        Do
            ss = s(UBound(s))
            SepLigne = InStr(ss, CrLf, CompareMethod.Text)
            If SepLigne = 0 Then Exit Do
            s(UBound(s)) = Left(ss, SepLigne - 1)
            If s(UBound(s)) = sp1 Then
                s(UBound(s)) = ""
            End If
            ReDim Preserve s(UBound(s) + 1)
            If SepLigne + 2 <= Len(ss) Then s(UBound(s)) = sp1 & Mid(ss, SepLigne + 2)
        Loop
        JustifieChaine = ""
        j = 0
        HeightTotal = 0
        Do
            If s(j) <> vbNullString Then
                ' Breaking and height counting happen only when Controle is a Printer. Any other
                ' control gets just the CrLf split, the prefixes and the removal of blank lines.
                If TypeOf Controle Is Printer Then
                    If ImprimanteUtil._PixelsToTwipsX(basImprimante.measurementGraphics.MeasureString(s(j), ft).Width) > WidthMaxInt Then
                        'chercher a casser la chaine dans le reste de la ligne
                        lenm = Len(s(j))
                        For kk = lenm To 1 Step -1
                            If ImprimanteUtil._PixelsToTwipsX(basImprimante.measurementGraphics.MeasureString(Left(s(j), kk), ft).Width) < WidthMaxInt Then
                                'chercher s'il y a un blanc en arriere
                                For i = kk To 1 Step -1
                                    If Mid(s(j), i, 1) = " " And Trim(Left(s(j), i)) <> "" Then Exit For
                                Next i
                                If i = 0 Then
                                    i = kk
                                    k = kk + 1
                                Else
                                    i = i - 1
                                    k = i + 2
                                End If
                                ReDim Preserve s(UBound(s) + 1)
                                For lenmax = UBound(s) - 1 To j + 1 Step -1
                                    s(lenmax + 1) = s(lenmax)
                                Next lenmax
                                s(j + 1) = sp2 & Mid(s(j), k)
                                s(j) = Mid(s(j), 1, i)
                                Exit For
                            End If
                        Next kk
                    End If
                    HeightTotal = HeightTotal + ImprimanteUtil._PixelsToTwipsY(basImprimante.measurementGraphics.MeasureString(s(j), ft).Height)
                End If
                ' For a non-Printer control HeightTotal stays 0, so this limit never applies.
                If HeightMax > 0 And HeightTotal > HeightMax Then Exit Function
                If j > 0 Then JustifieChaine = JustifieChaine & CrLf
                JustifieChaine = JustifieChaine & s(j)
            End If
            j = j + 1
            If j > UBound(s) Then Exit Function
        Loop
        Exit Function
        '
L1:
        Dim s_ As String
        '
        s_ = ""
        StopDev(s_)
    End Function

    Public Function code128(ByRef Chaine As String) As String

        ' **** conversion de la chaine en code 128
        Dim i As Short, pas As Short, c128 As Short
        Dim t As Integer
        Dim longueur As Short
        '
        code128 = ""
        ' Each character must be 32 to 126 or 203. Any other character sets i to 0, which makes
        ' the function return "".
        If (Len(Chaine) > 0) Then
            longueur = Len(Chaine)
            For i = 1 To longueur
                ' code 128 accepte 32b-126b-203b (Ë)
                Select Case Asc(Mid(Chaine, i, 1))
                    Case 32 To 126, 203
                        ' OK
                    Case Else
                        i = 0
                        Exit For
                End Select
            Next i
            code128 = ""
            ' PremiereFois true means characters are copied one by one. False means digits are
            ' packed two per output character.
            Dim PremiereFois As Boolean = True
            If (i > 0) Then
                i = 1
                Do While i <= Len(Chaine)
                    If PremiereFois Then
                        'startdercode
                        pas = IIf(i = 1 Or i + 3 = Len(Chaine), 4, 6) ' mixte: 2 numériques code c=205 et 4 alpha code b =204
                        ' testnum sets pas below 0 only when all pas characters from i are digits
                        ' and fit in the string.
                        testnum(pas, i, Chaine)
                        ' A digit run at the start opens with Chr(210). Later, Chr(204) is
                        ' appended before the packed pairs.
                        If (pas < 0) Then
                            ' on est en numerique: code c
                            If (i = 1) Then
                                code128 = Chr(210)
                            Else
                                code128 = code128 & Chr(204)
                            End If
                            PremiereFois = False
                        Else
                            ' on est en alpha: code B
                            If (i = 1) Then code128 = Chr(209)
                        End If
                    End If
                    If (PremiereFois = False) Then
                        ' Packed mode continues only while two more digits follow. A lone final
                        ' digit ends packing and is copied as a character.
                        pas = 2
                        testnum(pas, i, Chaine)
                        If (pas < 0) Then
                            ' on est en numerique: code c
                            c128 = Val(Mid(Chaine, i, 2))
                            ' A pair's value, 0 to 99, is mapped to one character: below 95 add
                            ' 32, otherwise add 105. "42" becomes Chr(74).
                            c128 = IIf(c128 < 95, c128 + 32, c128 + 105)
                            code128 = code128 & Chr(c128)
                            i = i + 2
                        Else
                            ' Chr(205) marks the return to one-by-one copying, and the current
                            ' character is then copied on the same pass.
                            code128 = code128 & Chr(205)
                            PremiereFois = True
                        End If
                    End If
                    If (PremiereFois) Then
                        code128 = code128 & Mid(Chaine, i, 1)
                        i = i + 1
                    End If
                Loop
                ' on se remet en position b
                For i = 1 To Len(code128)
                    c128 = Asc(Mid(code128, i, 1))
                    ' calcul des combinaisons
                    c128 = IIf(c128 < 127, c128 - 32, c128 - 105)
                    If (i = 1) Then t = c128
                    t = (t + ((i - 1) * c128)) Mod 103
                Next i
                ' Worked example for "AB": Chr(209), "A", "B" give 104, 33, 34. t becomes 1, then
                ' 34, then 102. 102 is 95 or more, so Chr(207) is added, then Chr(211).
                t = IIf(t < 95, t + 32, t + 105)
                code128 = code128 & Chr(t) & Chr(211)
            End If
        End If
    End Function
    '/////////////////////
    Public Sub testnum(ByRef mini As Short, ByRef i As Integer, ByVal chaine As String)

        ' mini becomes the offset of the last character to test. If that runs past the end, mini
        ' stays at 0 or above, which means not numeric.
        mini = mini - 1
        If (i + mini > Len(chaine)) Then Exit Sub
        ' Characters are checked from last to first. The loop ends with mini at -1 only when every
        ' one is a digit 0 to 9, and that is the signal code128 tests for.
        For mini = mini To 0 Step -1
            If (Asc(Mid(chaine, i + mini, 1)) < 48 Or Asc(Mid(chaine, i + mini, 1)) > 57) Then Exit For
        Next mini

    End Sub
    Public Function AffichageEnKo(ByRef TailleEnOctet As Decimal,
                                  Optional ByRef NbDecimal As Object = 0) As String

        Dim fmt As String
        Dim j As Short
        '
        fmt = "# ##0"
        If NbDecimal > 0 Then
            fmt = fmt & "."
            For j = 1 To CShort(NbDecimal)
                fmt = fmt & "0"
            Next j
        End If
        fmt = fmt & " Ko"
        ' One division by 1024, with the same format building as AffichageEnGo and the suffix "
        ' Ko".
        AffichageEnKo = VB6.Format((TailleEnOctet / 1024), fmt)
        '
    End Function
    Public Function AffichageEnMo(ByRef TailleEnOctet As Decimal,
                                  Optional ByRef NbDecimal As Object = 0) As String

        Dim fmt As String
        Dim j As Short
        '
        fmt = "# ##0"
        If NbDecimal > 0 Then
            fmt = fmt & "."
            For j = 1 To CShort(NbDecimal)
                fmt = fmt & "0"
            Next j
        End If
        fmt = fmt & " Mo"
        ' Two divisions by 1024, with the suffix " Mo".
        AffichageEnMo = VB6.Format((TailleEnOctet / 1024) / 1024, fmt)
        '
    End Function
    '
    Public Function francs(ByRef v As Object) As Double

        Dim sv As String
        Dim i As Short
        Dim w As String

        sv = CStr(v)
        i = 1
        Do While i <= Len(sv)
            ' Spaces, non-breaking spaces (Chr 160), F or f, and € are removed wherever they
            ' occur. i does not advance after a removal, so runs of them all go. "1 234,50 F"
            ' becomes "1234,50" before CDbl reads it in the current culture.
            If Mid(sv, i, 1) = " " Or Mid(sv, i, 1) = Chr(160) Or Mid(sv, i, 1) = "F" Or Mid(sv, i, 1) = "€" Then
                w = ""
                If i > 1 Then w = Mid(sv, 1, i - 1)
                If i < Len(sv) Then w = w & Mid(sv, i + 1)
                sv = w
            Else
                i = i + 1
            End If
        Loop
        francs = CDbl(sv)

    End Function
    '
    Public Function DeCompresseChaine(ByVal ChaineCompresse As Object) As String

        Dim sChaine, sChaineCpt, sChaineNumero As String
        Dim s As String
        Dim iNumero, iTailleOriginal As Integer
        Dim iPos As Short
        Dim iLongueur As Integer
        Dim ch As String

        '
        DeCompresseChaine = ""
        ' Null, Nothing or "" gives "".
        s = CStr(RemplaceNull(ChaineCompresse, ""))
        If s <> "" Then
            sChaine = s
            ' Layout written by CompresseChaineAvecSep1. Its header field holds the original
            ' length and then the positions of the removed null characters.
            If Left(sChaine, 1) = Sep1 Then
                iPos = 0
                sChaineNumero = Extr(sChaine, iPos)
                iPos = 0
                iTailleOriginal = CInt(ExtrNum(sChaineNumero, iPos))
                iPos = 0
                ' The compressed bytes follow the header. Mid drops the Sep1 that comes before
                ' them.
                sChaineCpt = Mid(ExtrFin(sChaine, iPos), 2)
                ' Positions were stored last-removed first. Putting nulls back in that order
                ' rebuilds each earlier intermediate string, so every stored position is correct
                ' again when it is used.
                Do
                    iPos = 0
                    iNumero = CInt(ExtrNum(sChaineNumero, iPos))
                    If iNumero = 0 Then Exit Do
                    sChaineCpt = Mid(sChaineCpt, 1, iNumero - 1) & vbNullChar & Mid(sChaineCpt, iNumero)
                Loop
                DeCompresseChaine = zzzDeCompresseString(sChaineCpt, iTailleOriginal)
                ' In development mode the result is compressed again and compared with the input.
                If FlgDev Then
                    CompareStringDev(s, CompresseChaineAvecSep1(DeCompresseChaine))
                End If
            Else
                ' Layout written by CompresseChaine: the original length, the list of removed
                ' bytes and the compressed bytes, each field framed by SepCompress.
                If Left(sChaine, 1) = SepCompress.Value Then
                    iPos = 0
                    iTailleOriginal = CInt(ExtrNum(sChaine, iPos))
                    iPos = 0
                    sChaineNumero = Extr(sChaine, iPos)
                    iPos = 0
                    sChaineCpt = Extr(sChaine, iPos)
                    Do
                        iPos = 0
                        ch = Extr(sChaineNumero, iPos)
                        If ch = "" Then Exit Do
                        ' Each entry is one digit for the removed byte's value (always 0 to 9),
                        ' followed by its position. The split is therefore always after the first
                        ' character, and the byte is put back as Chr of that digit.
                        iNumero = Val(Mid(ch, 2))
                        '*** Inserer <vbNullChar> dans la chaine compressee
                        ch = Mid(sChaineCpt, 1, iNumero - 1) _
                                & Chr(CInt(Left(ch, 1))) _
                                & Mid(sChaineCpt, iNumero)
                        iLongueur = Len(ch)
                        sChaineCpt = ch
                    Loop
                    DeCompresseChaine = zzzDeCompresseString(sChaineCpt, iTailleOriginal)
                    If FlgDev Then
                        CompareStringDev(s, CompresseChaine(DeCompresseChaine))
                    End If
                Else
                    ' Text that does not start with either marker is treated as plain text and
                    ' returned as it is.
                    DeCompresseChaine = sChaine
                End If
            End If
        End If
    End Function

    ' Compression d'une chaine de caracteres
    ' Description : On remplace tous les caracteres dont la valeur est boucoup plus petite
    '  que 'A' par une valeur Hexadecimal non imprimable (ex: 3->\0x03\0x00\0x03)
    '  suivie de la position de la chaine afin de la reprendre dans ChaineNonCompresse
    Public Function CompresseChaine(ByRef ChaineNonCompresse As String,
                              Optional ByRef FlgCompresseChaine As Boolean = True) As String
        ' Si On Veut on ne compresse pas la chaine
        If ChaineNonCompresse <> "" And FlgCompresseChaine Then

            Dim iPos As Integer
            Dim pos_cpt, uncompressed_cpt As String

            '*** Test stop devel
            If Left(ChaineNonCompresse, 1) = SepCompress.Value Then
                StopDev("")
            End If
            If Left(ChaineNonCompresse, 1) = Sep1 Then
                StopDev("")
            End If
            '***
            uncompressed_cpt = zzzCompresseString(ChaineNonCompresse)
            ' Bytes with a value below 10 are removed from the zlib output, and each one is
            ' recorded as sep0, its value and its position. The position always refers to the
            ' string at the moment of removal.
            pos_cpt = ""
            iPos = 1
            Do
                If iPos > Len(uncompressed_cpt) Then Exit Do
                If Asc(Mid(uncompressed_cpt, iPos, 1)) < 10 Then
                    ' Entries are added in front, so DeCompresseChaine meets the last removal
                    ' first. For a removed Chr(3) at position 2 the entry is sep0 & "3" & "2".
                    pos_cpt = sep0 & CStr(Asc(Mid(uncompressed_cpt, iPos, 1))) & CStr(iPos) & pos_cpt
                    uncompressed_cpt = Mid(uncompressed_cpt, 1, iPos - 1) _
                                      & Mid(uncompressed_cpt, iPos + 1)
                Else
                    iPos = iPos + 1
                End If
            Loop
            ' A closing sep0 ends the last entry, so the list has sep0 on both sides of every
            ' entry.
            If pos_cpt <> "" Then pos_cpt = pos_cpt & sep0
            ' Layout: SepCompress, the original length, SepCompress, the position list,
            ' SepCompress, the compressed bytes, SepCompress. The length is needed to size the
            ' buffer for decompression.
            Return SepCompress.Value & Len(ChaineNonCompresse) & SepCompress.Value _
                       & pos_cpt & SepCompress.Value & uncompressed_cpt & SepCompress.Value
        Else
            Return ChaineNonCompresse
        End If
    End Function

    Public Function CompresseChaineAvecSep1(ByRef ChaineNonCompresse As String,
                            Optional ByRef FlgCompresseChaine As Boolean = True) As String
        ' Si On Veut on ne compresse pas la chaine
        If ChaineNonCompresse <> "" And FlgCompresseChaine Then

            Dim iPos As Integer
            Dim pos_cpt, uncompressed_cpt As String

            '*** Test stop devel
            If Left(ChaineNonCompresse, 1) = Sep1 Then
                StopDev("")
            End If
            ' Unlike CompresseChaine, only null characters are removed here. Positions go in front
            ' of the list with Sep2 before each one, for the same reverse rebuild.
            uncompressed_cpt = zzzCompresseString(ChaineNonCompresse)
            pos_cpt = ""
            Do
                iPos = InStr(uncompressed_cpt, vbNullChar, CompareMethod.Text)
                If iPos = 0 Then Exit Do
                uncompressed_cpt = Mid(uncompressed_cpt, 1, iPos - 1) _
                                  & Mid(uncompressed_cpt, iPos + 1)
                pos_cpt = Sep2 & CStr(iPos) & pos_cpt
            Loop
            ' Layout: Sep1, Sep2, the original length, the Sep2-led positions, Sep2, Sep1, the
            ' compressed bytes.
            Return Sep1 & Sep2 & CStr(Len(ChaineNonCompresse)) & pos_cpt _
                   & Sep2 & Sep1 & uncompressed_cpt
        Else
            Return ChaineNonCompresse
        End If
    End Function
    '
    Public Function RemplaceChaine(ByRef sOrigine As String, ByRef sCherchee As String, ByRef sRemplace As String) As String

        Dim s As String
        Dim n As Integer
        '
        RemplaceChaine = sOrigine
        s = sOrigine
        n = 0
        Do
            ' The search is case-insensitive and restarts just after the inserted text. A
            ' replacement that contains the searched text is therefore not matched again.
            ' Replacing "a" with "aa" in "ab" gives "aab".
            n = InStr(n + 1, s, sCherchee, CompareMethod.Text)
            If n = 0 Then Exit Do
            s = Mid(s, 1, n - 1) & sRemplace & Mid(s, n + Len(sCherchee))
            n = n + Len(sRemplace) - 1
        Loop
        RemplaceChaine = s
        '
    End Function
    '
    Public Function TraductionString(ByRef Chaine As String) As String
        ' Returns its input unchanged.
        TraductionString = Chaine
    End Function
    '
    Public Function zzzCompresseString(ByRef ChaineNonCompresse As String) As String

        Dim l As Integer
        Dim s As String
        Dim iStatus As Integer

        l = Len(ChaineNonCompresse)
        '
        ' *** premiere solution
        l = l + (l * 0.01) + 12
        s = StrDup(l, Chr(0))
        iStatus = compress2(s, l, ChaineNonCompresse, Len(ChaineNonCompresse), 9)
        ' compress2 has replaced l with the real compressed size, so only that many characters are
        ' kept.
        zzzCompresseString = Mid(s, 1, l)

    End Function
    '
    Public Function zzzDeCompresseString(ByRef ChaineCompresse As String, ByRef TailleOriginal As Integer) As String

        Dim l As Integer
        Dim s As String
        Dim iStatus As Integer

        ' One byte more than the stored original length is given as buffer, and the result is cut
        ' back to the original length.
        s = StrDup(TailleOriginal + 1, Chr(0))
        l = Len(s)
        iStatus = uncompress(s, l, ChaineCompresse, Len(ChaineCompresse))
        zzzDeCompresseString = Mid(s, 1, TailleOriginal)
        '
    End Function
    '
    Public Function GestionPluriel(ByVal Chaine As String, ByVal nb As Integer) As String

        Dim chp As String
        Dim ip As Short
        '
        GestionPluriel = Chaine
        Do
            ' The marker is found in either case. "(x)" is looked for only when no "(s)" is left,
            ' and each pass removes one marker.
            ip = InStr(UCase(GestionPluriel), "(s)")
            If ip = 0 Then
                ip = InStr(UCase(GestionPluriel), "(x)")
                If ip = 0 Then Exit Do
            End If
            If ip > 1 Then
                chp = Mid(GestionPluriel, 1, ip - 1)
            Else
                chp = ""
            End If
            ' When nb is above 1 the letter inside the brackets is kept; otherwise the whole
            ' marker goes. "fichier(s)" gives "fichiers" for 2 and "fichier" for 0 or 1.
            If nb > 1 Then chp = chp & Mid(GestionPluriel, ip + 1, 1)
            ' The text after the marker is added only when something follows the closing bracket.
            If ip < (Len(GestionPluriel) - 2) Then chp = chp & Mid(GestionPluriel, ip + 3)
            GestionPluriel = chp
        Loop
        '
    End Function
    '
    Public Function ChaineCadreDroite(ByVal s As Object, ByVal LongueurDeLaChaine As Short,
                                      Optional ByVal CaractereRemplissage As String = " ",
                                      Optional nbBlancGauche As Short = 0,
                                      Optional nbBlancDroite As Short = 0,
                                      Optional FlgCtrlSepDeci As Boolean = False) As String
        '
        Dim StrRetour As String
        '
        If TypeOf s Is String Then
            ' The value is cut to the width left after the blank margins. Null becomes the text
            ' "Null".
            StrRetour = Left(RemplaceNull(s, "Null"), _
                             LongueurDeLaChaine - nbBlancGauche - nbBlancDroite)
        Else
            If TypeOf s Is Integer Or TypeOf s Is Long Or TypeOf s Is Double Or TypeOf s Is Short Then
                StrRetour = Left(s, _
                                 LongueurDeLaChaine - nbBlancGauche - nbBlancDroite)
            Else
                ' Any other object is read through its value property.
                StrRetour = Left(RemplaceNull(s.value, "Null"), _
                                 LongueurDeLaChaine - nbBlancGauche - nbBlancDroite)
            End If
        End If
        '
        If FlgCtrlSepDeci Then
            StrRetour = CtrlSepDeci(StrRetour)
        End If
        Dim n As Short
        '
        n = LongueurDeLaChaine - Len(StrRetour) - nbBlancGauche - nbBlancDroite
        ChaineCadreDroite = Space(nbBlancGauche) & ChaineCaractere(CaractereRemplissage, n) & StrRetour & Space(nbBlancDroite)

    End Function
    '
    Public Function ChaineCadreGauche(ByVal s As String, ByRef TailleChaine As Short,
                                      Optional ByVal CaractereRemplissage As String = " ",
                                      Optional NbBlancDebut As Short = 0,
                                      Optional NbBlancFin As Short = 0) As String
        Dim chre As String
        '
        chre = Mid(s, 1, TailleChaine - NbBlancDebut - NbBlancFin)
        ' Mirror of ChaineCadreDroite: the text is cut, placed after the leading blanks, then
        ' padded on the right with the fill character.
        ChaineCadreGauche = Space(NbBlancDebut) & chre & ChaineCarac(CaractereRemplissage, TailleChaine - Len(chre) - NbBlancDebut - NbBlancFin) & Space(NbBlancFin)
    End Function

    Public Function SupprimeCrlf(ByVal s As String) As String

        Dim a As Integer
        SupprimeCrlf = s
        Do
            ' Each CrLf becomes a single space. A lone Lf is left as it is.
            a = InStr(SupprimeCrlf, CrLf, CompareMethod.Text)
            If a = 0 Then Exit Do
            SupprimeCrlf = Mid(SupprimeCrlf, 1, a - 1) & " " & Mid(SupprimeCrlf, a + 2)
        Loop

    End Function

    Public Function ChaineCarac(ByVal s As String, ByVal n As Short) As String
        Dim kk As Short
        '
        ChaineCarac = ""
        For kk = 1 To n
            ChaineCarac = ChaineCarac & s
        Next kk
    End Function
    '
    Public Function AffichageFormatNumSecu(ByVal sNumSecu As String) As String

        Dim i As Short
        '
        AffichageFormatNumSecu = ""
        For i = 1 To Len(sNumSecu)
            AffichageFormatNumSecu = AffichageFormatNumSecu & Mid(sNumSecu, i, 1)
            ' Spaces go after characters 1, 3, 5, 7 and 10, and at most 13 characters are kept.
            ' "1234567890123" becomes "1 23 45 67 890 123".
            If i = 1 Or i = 3 Or i = 5 Or i = 7 Or i = 10 Then AffichageFormatNumSecu = AffichageFormatNumSecu & " "
            If i = 13 Then Exit For
        Next i
        '
    End Function
    '
    Public Function PrixCadre(ByVal s As Object,
                              Optional ByVal flgAffichageUnite As Object = Nothing,
                              Optional ByVal flgAffichageCent As Object = Nothing,
                              Optional ByVal DateUnite As Object = Nothing,
                              Optional ByVal Monnaie As Object = Nothing,
                              Optional ByVal sUnite As String = "") As String

        Dim p As Decimal
        Dim AffichageUnite As Boolean
        Dim AprAffichageCent As Boolean
        Dim idUnite As Short
        '
        If IsNothing(flgAffichageUnite) Then
            AffichageUnite = True
        Else
            AffichageUnite = flgAffichageUnite
        End If
        If IsNothing(flgAffichageCent) Then
            AprAffichageCent = True
        Else
            AprAffichageCent = flgAffichageCent
        End If
        If Not IsDate(DateUnite) Then
            idUnite = 0
        Else
            idUnite = CalculIdUnite(DateUnite)
        End If
        If Not IsNothing(Monnaie) Then idUnite = Monnaie
        On Error Resume Next
        ' If ConvCurrency fails, the error is ignored and p stays 0, so the price shows as zero.
        p = ConvCurrency(s)
        On Error GoTo 0
        If AprAffichageCent Then
            PrixCadre = VB6.Format(p, "#,##0.00")
        Else
            ' Without cents the value is rounded half up: 1234.5 gives 1235. For negatives Int
            ' rounds down, so -2.5 gives -2.
            PrixCadre = VB6.Format(Int(p + 0.5), "#,##0")
        End If
        If AffichageUnite Then
            If sUnite <> "" Then
                PrixCadre = PrixCadre & " " & sUnite
            Else
                ' The unit is € for 1, F for 2, and for 0 it follows FlgPhaseEuro. Monnaie, when
                ' given, overrides the unit found from the date. Any other value shows " ?".
                If idUnite = 1 Or (idUnite = 0 And FlgPhaseEuro) Then
                    PrixCadre = PrixCadre & " €"
                Else
                    If idUnite = 2 Or (idUnite = 0 And Not FlgPhaseEuro) Then
                        PrixCadre = PrixCadre & " F"
                    Else
                        PrixCadre = PrixCadre & " ?"
                    End If
                End If
            End If
        End If
        '
    End Function
    '
    Public Function CalculIdUnite(ByVal VDate As Object) As Short

        CalculIdUnite = 0
        On Error GoTo L0
        ' A date before DateEuro gives IdUniteFranc and any later date gives IdUniteEuro. A value
        ' that is not a date jumps to L0 and returns 0.
        If CDate(VDate) < CDate(DateEuro) Then
            CalculIdUnite = IdUniteFranc
        Else
            CalculIdUnite = IdUniteEuro
        End If
L0:
    End Function
    '
    ' Sans longueur, la largeur des cases montant des écrans FSE (basnomen_frm).
    Public Function PrixCadreDroite(ByVal prix As Object, Optional ByVal LongueurTotalChaine As Short = 11,
                                    Optional ByVal NbBlancDebut As Short = 0,
                                    Optional ByRef NbBlancFin As Short = 0,
                                    Optional ByVal DateMonnaie As Object = Nothing,
                                    Optional ByVal Monnaie As Object = Nothing) As String

        Dim p As Double
        '
        p = Val(prix) / 100
        PrixCadreDroite = ChaineCadreDroite(PrixCadre(p, , , DateMonnaie, Monnaie),
                                             LongueurTotalChaine, , NbBlancDebut, NbBlancFin)
    End Function

    '
    Public Function ConvCurrency(ByRef s As Object) As Decimal

        Dim sValeur As String
        Dim iBlanc As Short
        '
        sValeur = Trim(s)
        iBlanc = InStr(sValeur, " ", CompareMethod.Text)
        ' Everything from the first inner space on, such as a unit suffix, is dropped before the
        ' separator check and conversion.
        If iBlanc > 0 Then sValeur = Left(sValeur, iBlanc - 1)
        ConvCurrency = StringUtil.VerifSepDeci(sValeur)

        '
    End Function
    Public Function EffaceAccent(ByVal s As String) As String

        Dim i, j As Short
        '
        EffaceAccent = ""
        For i = 1 To Len(s)
            j = Asc(Mid(s, i, 1))
            ' Only character codes above 191 are changed. Accented letters become their base
            ' letter, and code 223 becomes "B".
            If j > 191 Then
                Select Case j
                    Case 192 To 198 : j = Asc("A")
                    Case 224 To 230 : j = Asc("a")
                    Case 199 : j = Asc("C")
                    Case 231 : j = Asc("c")
                    Case 200 To 203 : j = Asc("E")
                    Case 232 To 235 : j = Asc("e")
                    Case 204 To 207 : j = Asc("I")
                    Case 236 To 239 : j = Asc("i")
                    Case 208 : j = Asc("D")
                    Case 240 : j = Asc("d")
                    Case 209 : j = Asc("N")
                    Case 241 : j = Asc("n")
                    Case 210 To 214, 216 : j = Asc("O")
                    Case 242 To 246, 248 : j = Asc("o")
                    Case 217 To 220 : j = Asc("U")
                    Case 249 To 252 : j = Asc("u")
                    Case 221 : j = Asc("Y")
                    Case 253, 255 : j = Asc("y")
                    Case 223 : j = Asc("B")
                    ' Codes above 191 with no mapping (215, 222, 247 and 254) become Chr(20).
                    Case Else : j = 20
                End Select
            End If
            EffaceAccent = EffaceAccent & Chr(j)
        Next i
        '
    End Function
    '
    Public Function Reduc(ByVal t As Object,
                    Optional ByRef idModif As Short = enumModifChaine.NePasModifier) As String
        '
        Dim i As Short
        Dim c As Object
        '
        If t Is Nothing Then
            Reduc = ""
            Exit Function
        End If
        Select Case VarType(t)
            Case VariantType.Short, VariantType.Integer, VariantType.Long, VariantType.Single, VariantType.Double, VariantType.Boolean, VariantType.Decimal, VariantType.Byte
                Reduc = CStr(t)
            Case VariantType.Date
                Reduc = CStr(t)
            Case VariantType.String
                c = t
                ' idModif is read as a sum of flags. Each flag found is subtracted, and because
                ' idModif is ByRef, the caller's variable is changed too.
                If idModif >= enumModifChaine.EnleverNullChar Then
                    i = InStr(CStr(c), vbNullChar)
                    If i > 0 Then c = Left(CStr(c), i - 1)
                    idModif = idModif - enumModifChaine.EnleverNullChar
                End If
                ' Trailing spaces are trimmed unless ModifAvRight is set.
                If idModif >= enumModifChaine.ModifAvRight Then
                    idModif = idModif - enumModifChaine.ModifAvRight
                Else
                    c = RTrim(CStr(c))
                End If
                ' Each underscore becomes a space.
                If idModif >= enumModifChaine.ModifUnderscore Then
                    idModif = idModif - enumModifChaine.ModifUnderscore
                    For i = 1 To Len(c)
                        If Mid(CStr(c), i, 1) = "_" Then
                            c = Mid(CStr(c), 1, i - 1) & Chr(32) & Mid(CStr(c), i + 1)
                        End If
                    Next i
                End If
                ' Whatever remains after the flags are removed chooses the case change. A
                ' remainder with no matching case gives "".
                Select Case idModif
                    Case enumModifChaine.NePasModifier
                        Reduc = CStr(c)
                    Case enumModifChaine.Majus
                        Reduc = UCase(c)
                    Case enumModifChaine.Mins
                        Reduc = LCase(c)
                    Case enumModifChaine.InitMaj
                        Reduc = UCase(Mid(CStr(c), 1, 1)) & LCase(Mid(CStr(c), 2))
                    Case enumModifChaine.SupprAccent
                        Reduc = EffaceAccent(CStr(c))
                    Case Else
                        Reduc = ""
                End Select
            Case Else
                Reduc = ""
        End Select
    End Function
    '
    Public Function ExtrNumbyval(ByVal s As String,
                                Optional ByRef NbChaineSautee As Short = 0) As Object

        Dim a As String
        Dim t As Object
        '
        a = Extr(s, NbChaineSautee)
        t = 0
        On Error Resume Next
        If a <> "" Then t = CDbl(a)
        ExtrNumbyval = t
    End Function
    Public Function ExtrFin(ByRef s As String, Optional ByRef NbChaineSautee As Short = 0) As String

        Dim i As Short
        Dim debChn As String
        Dim posFinChn As Short
        '
        '"normalement" recuperer la chaine debut avec posFinChn
        debChn = Left(s, 1)
        ' A string without the SepExtr header gets one whose position field is 00007, so the tail
        ' starts right after the header, at the original text. Because s is ByRef, the caller's
        ' string keeps the added header.
        If debChn <> SepExtr Then
            ' chaine peut etre endommagee
            If Len(s) = 0 Then s = sep0 & sep0
            s = SepExtr & "00007" & s
        End If
        For i = 1 To NbChaineSautee
            debChn = Extr(s, 0)
        Next i
        debChn = Mid(s, 7, 1)
        ' The six characters from position 2 are read as the start position of the tail, and
        ' everything from there on is returned.
        posFinChn = CShort(Val(Mid(s, 2, 6)))
        ExtrFin = Mid(s, posFinChn)

    End Function
    '
    Public Function SupprimeSep(ByRef s As String) As String

        Dim p As Short
        SupprimeSep = s
        ' Each sep0, Sep1 and Sep2 is replaced with a space, so the text keeps its length.
        Do
            p = InStr(SupprimeSep, sep0, CompareMethod.Text)
            If p = 0 Then Exit Do
            SupprimeSep = Mid(SupprimeSep, 1, p - 1) & " " & Mid(SupprimeSep, p + 1)
        Loop
        Do
            p = InStr(SupprimeSep, Sep1, CompareMethod.Text)
            If p = 0 Then Exit Do
            SupprimeSep = Mid(SupprimeSep, 1, p - 1) & " " & Mid(SupprimeSep, p + 1)
        Loop
        Do
            p = InStr(SupprimeSep, Sep2, CompareMethod.Text)
            If p = 0 Then Exit Do
            SupprimeSep = Mid(SupprimeSep, 1, p - 1) & " " & Mid(SupprimeSep, p + 1)
        Loop

    End Function
    '
    Public Function SepSuivant(ByVal sep As String) As String

        SepSuivant = ""
        If Len(sep) = 1 Then
            ' Control-character separators move up by one code. A code below 2 is first raised to
            ' 2, so it gives Chr(3). Codes above 9 are flagged in development but still move up.
            If Asc(sep) < 20 Then ' on n'utilise pas les sep < 20
                If Asc(sep) < 2 Then
                    StopDev("")
                    sep = Chr(2)
                End If
                If Asc(sep) > 9 Then
                    StopDev("")
                End If
                SepSuivant = Chr(Asc(sep) + 1)
            Else
                ' Printable separators cycle ¤, $, |, ~, @, #, then back to ¤. Any other single
                ' character gives "".
                If sep = "¤" Then SepSuivant = "$"
                If sep = "$" Then SepSuivant = "|"
                If sep = "|" Then SepSuivant = "~"
                If sep = "~" Then SepSuivant = "@"
                If sep = "@" Then SepSuivant = "#"
                If sep = "#" Then SepSuivant = "¤"
            End If
        Else
            StopDev("")
            SepSuivant = Chr(3)
        End If

    End Function
    '
    Public Function AjoutePoints(ByRef SChaineDebut As String, ByRef SChaineFin As String, ByRef LenTotalChaine As Short) As String

        ' Dot leader. "Total", "12" and a length of 10 give "Total . 12": one dot between two
        ' spaces.
        If LenTotalChaine > (Len(SChaineDebut) + (Len(SChaineFin) + 1)) Then
            AjoutePoints = SChaineDebut & " " & ChaineCarac(".", LenTotalChaine - Len(SChaineDebut) - Len(SChaineFin) - 2) & " " & SChaineFin
        ElseIf LenTotalChaine = (Len(SChaineDebut) + (Len(SChaineFin) + 1)) Then
            AjoutePoints = SChaineDebut & " " & SChaineFin
        ElseIf LenTotalChaine > Len(SChaineFin) Then
            ' When there is no room for dots, the start text is cut so the end text still fits
            ' after one space. When even that is not possible, only the end text is kept, cut to
            ' the length.
            AjoutePoints = Left(SChaineDebut, LenTotalChaine - Len(SChaineFin) - 1) & " " & SChaineFin
        Else
            AjoutePoints = Left(SChaineFin, LenTotalChaine)
        End If
        ' In development, a result of the wrong length is flagged. This can happen when the end
        ' text is shorter than the requested length.
        If Len(AjoutePoints) <> LenTotalChaine Then StopDev("")
        '
    End Function
    '
    Public Function NbOccurenceDansChaine(ByRef sChaine As String, ByRef sOccurence As String) As Short

        Dim n As Integer
        '
        NbOccurenceDansChaine = 0
        If sChaine <> "" And sOccurence <> "" Then
            n = 1
            ' Matches do not overlap and ignore case: "aa" occurs once in "aaa".
            Do While n <> 0
                n = InStr(n, sChaine, sOccurence, CompareMethod.Text)
                If n <> 0 Then
                    NbOccurenceDansChaine = NbOccurenceDansChaine + 1
                    n = n + Len(sOccurence)
                End If
            Loop
        End If

    End Function
    Public Function FormatAvecUneMajuscule(ByRef s As String) As String

        Dim i As Short
        Dim c As String
        '
        c = LTrim(s)
        FormatAvecUneMajuscule = c
        For i = 1 To Len(c)
            If i = 1 Then
                FormatAvecUneMajuscule = UCase(Mid(c, i, 1))
            Else
                ' A letter after a hyphen or a space is made upper case, and every other letter
                ' lower case. "  jean-PIERRE dupont" becomes "Jean-Pierre Dupont"; only leading
                ' blanks are removed.
                If Mid(c, i - 1, 1) = "-" Or Mid(c, i - 1, 1) = " " Then
                    FormatAvecUneMajuscule = FormatAvecUneMajuscule & UCase(Mid(c, i, 1))
                Else
                    FormatAvecUneMajuscule = FormatAvecUneMajuscule & LCase(Mid(c, i, 1))
                End If
            End If
        Next i
        '
    End Function
    '
    Public Function StrToTab(ByVal sStr As String, ByRef sOcc As String, ByRef sElement() As String) As Short

        Dim i, j As Short
        '
        ReDim sElement(0)
        StrToTab = 0
        If sStr <> "" Then
            ' A leading separator is skipped. Element 0 stays empty and the pieces fill elements 1
            ' and up.
            If Left(sStr, Len(sOcc)) = sOcc Then
                i = Len(sOcc) + 1
            Else
                i = 1
            End If
            ' Two separators in a row give an empty element; a trailing separator adds none.
            ' "a;b;;c;" with ";" gives "", "a", "b", "", "c". The count comes from
            ' UBound(sElement), since the function's own value is only ever set to 0.
            Do While i <> 0
                j = InStr(i, sStr, sOcc, CompareMethod.Text)
                If j <> 0 Then
                    j = j + Len(sOcc)
                    ReDim Preserve sElement(UBound(sElement) + 1)
                    sElement(UBound(sElement)) = Mid(sStr, i, j - i - Len(sOcc))
                    i = j
                Else
                    If Len(sStr) >= i Then
                        ReDim Preserve sElement(UBound(sElement) + 1)
                        sElement(UBound(sElement)) = Mid(sStr, i)
                    End If
                    i = 0
                End If
            Loop
        End If
        '
    End Function
End Module
