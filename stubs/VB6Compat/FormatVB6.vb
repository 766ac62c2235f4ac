' Stand-in for Format of the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6):
' VB6 format codes, not .NET ones, on the current culture (French where the program runs).
' Numbers: 0 # . , % E+ E- ; sections, "quoted" and \escaped literals; a decimal point in the
' code is always shown, as VB6 did ("###0.##" gives "12," for 12).
' Dates: d dd ddd dddd ddddd dddddd w ww m mm mmm mmmm q y yy yyyy h hh n nn s ss ttttt c AM/PM
' A/P AMPM, in any case; m after h is the minute; / and : are the culture's separators.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Friend Module FormatVB6

        Friend Function Formater(ByVal expr As Object, ByVal fmt As String, ByVal jour As FirstDayOfWeek, ByVal semaine As FirstWeekOfYear) As String
            If expr Is Nothing OrElse TypeOf expr Is DBNull Then Return ""
            Dim c As CultureInfo = CultureInfo.CurrentCulture
            If fmt Is Nothing Then fmt = ""
            If TypeOf expr Is String AndAlso CStr(expr) = "" Then Return ""

            Dim d As Date
            Dim nomme As String = FormatNomme(expr, fmt.Trim().ToLowerInvariant(), c)
            If nomme IsNot Nothing Then Return nomme
            If fmt = "" Then Return General(expr)

            Dim codesDate As Boolean = ADesCodesDate(fmt)
            Dim codesNombre As Boolean = ADesCodesNombre(fmt)
            Dim versDate As Boolean
            If TypeOf expr Is Date Then
                versDate = codesDate OrElse Not codesNombre
            ElseIf TypeOf expr Is String Then
                versDate = codesDate AndAlso ((IsDate(expr) AndAlso Not IsNumeric(expr)) OrElse Not codesNombre)
            Else
                versDate = codesDate AndAlso Not codesNombre
            End If
            If versDate AndAlso EnDate(expr, d) Then Return FormaterDate(d, fmt, c, jour, semaine)

            Dim v As Object = EnNombre(expr)
            If v Is Nothing Then Return If(TypeOf expr Is String, CStr(expr), General(expr))
            Return FormaterNombre(v, fmt, c)
        End Function

        Private Function General(ByVal expr As Object) As String
            Return CStr(expr)
        End Function

        Private Function EnDate(ByVal expr As Object, ByRef d As Date) As Boolean
            If TypeOf expr Is Date Then
                d = CDate(expr)
                Return True
            End If
            If TypeOf expr Is String Then
                If Not IsDate(expr) Then Return False
                d = CDate(expr)
                Return True
            End If
            Dim v As Object = EnNombre(expr)
            If v Is Nothing Then Return False
            Try
                d = Date.FromOADate(CDbl(v))
                Return True
            Catch ex As ArgumentException
                Return False
            End Try
        End Function

        ' Decimal for whole and decimal types, Double for floating ones, Nothing if not a number.
        Private Function EnNombre(ByVal expr As Object) As Object
            Select Case Type.GetTypeCode(expr.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64, TypeCode.Decimal
                    Return Convert.ToDecimal(expr)
                Case TypeCode.Single, TypeCode.Double
                    Return Convert.ToDouble(expr)
                Case TypeCode.Boolean
                    Return If(CBool(expr), -1D, 0D)
                Case TypeCode.DateTime
                    Return CDate(expr).ToOADate()
                Case TypeCode.String
                    If Not IsNumeric(expr) Then Return Nothing
                    Dim m As Decimal
                    If Decimal.TryParse(CStr(expr), NumberStyles.Any, CultureInfo.CurrentCulture, m) Then Return m
                    Return CDbl(expr)
            End Select
            Return Nothing
        End Function

        Private Function FormatNomme(ByVal expr As Object, ByVal nom As String, ByVal c As CultureInfo) As String
            Dim d As Date
            Select Case nom
                Case "general number", "currency", "fixed", "standard", "percent", "scientific", "yes/no", "true/false", "on/off"
                    Dim v As Object = EnNombre(expr)
                    If v Is Nothing Then Return CStr(expr)
                    Dim x As Double = CDbl(v)
                    Select Case nom
                        Case "general number" : Return General(v)
                        Case "currency" : Return CType(v, IFormattable).ToString("C", c)
                        Case "fixed" : Return CType(v, IFormattable).ToString("0.00", c)
                        Case "standard" : Return CType(v, IFormattable).ToString("N2", c)
                        Case "percent" : Return CType(v, IFormattable).ToString("0.00%", Nombres(c))
                        Case "scientific" : Return CType(v, IFormattable).ToString("0.00E+00", c)
                        Case "yes/no" : Return If(x <> 0, "Yes", "No")
                        Case "true/false" : Return If(x <> 0, "True", "False")
                        Case "on/off" : Return If(x <> 0, "On", "Off")
                    End Select
                Case "general date", "long date", "medium date", "short date", "long time", "medium time", "short time"
                    If Not EnDate(expr, d) Then Return CStr(expr)
                    Select Case nom
                        Case "general date" : Return CStr(d)
                        Case "long date" : Return d.ToString(c.DateTimeFormat.LongDatePattern, c)
                        Case "medium date" : Return d.ToString("dd-MMM-yy", c)
                        Case "short date" : Return d.ToString(c.DateTimeFormat.ShortDatePattern, c)
                        Case "long time" : Return d.ToString(c.DateTimeFormat.LongTimePattern, c)
                        Case "medium time" : Return d.ToString("hh:mm tt", c)
                        Case "short time" : Return d.ToString("HH:mm", c)
                    End Select
            End Select
            Return Nothing
        End Function

        ' ---- what a code holds, quoted and escaped literals apart ----

        Private Function HorsLitteraux(ByVal fmt As String) As String
            Dim sb As New System.Text.StringBuilder()
            Dim i As Integer = 0
            While i < fmt.Length
                Dim ch As Char = fmt(i)
                If ch = """"c Then
                    Dim j As Integer = fmt.IndexOf(""""c, i + 1)
                    i = If(j < 0, fmt.Length, j + 1)
                ElseIf ch = "\"c Then
                    i += 2
                Else
                    sb.Append(ch)
                    i += 1
                End If
            End While
            Return sb.ToString()
        End Function

        Private Function ADesCodesDate(ByVal fmt As String) As Boolean
            Dim s As String = HorsLitteraux(fmt).ToLowerInvariant()
            If s.IndexOfAny("dmyhnswqc".ToCharArray()) >= 0 Then Return True
            Return s.Contains("ttttt") OrElse s.Contains("am/pm") OrElse s.Contains("a/p")
        End Function

        Private Function ADesCodesNombre(ByVal fmt As String) As Boolean
            Return HorsLitteraux(fmt).IndexOfAny("0#".ToCharArray()) >= 0
        End Function

        ' ---- numbers ----

        Private Function Sections(ByVal fmt As String) As List(Of String)
            Dim res As New List(Of String)
            Dim debut As Integer = 0
            Dim i As Integer = 0
            While i < fmt.Length
                Dim ch As Char = fmt(i)
                If ch = """"c Then
                    Dim j As Integer = fmt.IndexOf(""""c, i + 1)
                    i = If(j < 0, fmt.Length, j + 1)
                    Continue While
                ElseIf ch = "\"c Then
                    i += 2
                    Continue While
                ElseIf ch = ";"c Then
                    res.Add(fmt.Substring(debut, i - debut))
                    debut = i + 1
                End If
                i += 1
            End While
            res.Add(fmt.Substring(Math.Min(debut, fmt.Length)))
            Return res
        End Function

        Private Function FormaterNombre(ByVal v As Object, ByVal fmt As String, ByVal c As CultureInfo) As String
            Dim secs As List(Of String) = Sections(fmt)
            Dim signe As Integer = Math.Sign(CDbl(v))
            Dim section As String = secs(0)
            Dim sansSigne As Boolean = False
            If signe < 0 AndAlso secs.Count >= 2 AndAlso secs(1) <> "" Then
                section = secs(1)
                sansSigne = True
            ElseIf signe = 0 AndAlso secs.Count >= 3 AndAlso secs(2) <> "" Then
                section = secs(2)
            End If
            If sansSigne Then v = If(TypeOf v Is Decimal, CObj(Math.Abs(CDec(v))), CObj(Math.Abs(CDbl(v))))
            Dim net As String = VersDotNet(section, v, c)
            Return CType(v, IFormattable).ToString(net, Nombres(c))
        End Function

        ' The culture's number settings, with the plain % sign that VB6 printed (some cultures'
        ' data give another one).
        Private Function Nombres(ByVal c As CultureInfo) As NumberFormatInfo
            If c.NumberFormat.PercentSymbol = "%" Then Return c.NumberFormat
            Dim n As NumberFormatInfo = CType(c.NumberFormat.Clone(), NumberFormatInfo)
            n.PercentSymbol = "%"
            Return n
        End Function

        ' The VB6 section as a .NET custom format: placeholders kept, everything else literal.
        Private Function VersDotNet(ByVal section As String, ByVal v As Object, ByVal c As CultureInfo) As String
            ' Where the code has a decimal point with only # after it and the value shows no decimals,
            ' the point is written as a literal and the #s dropped, so that it is still shown.
            Dim point As Integer = -1, diese As Integer = 0, zero As Integer = 0, pourcent As Integer = 0
            Dim i As Integer = 0
            While i < section.Length
                Dim ch As Char = section(i)
                If ch = """"c Then
                    Dim j As Integer = section.IndexOf(""""c, i + 1)
                    i = If(j < 0, section.Length, j + 1)
                    Continue While
                ElseIf ch = "\"c Then
                    i += 2
                    Continue While
                ElseIf ch = "."c AndAlso point < 0 Then
                    point = i
                ElseIf ch = "%"c Then
                    pourcent += 1
                ElseIf point >= 0 AndAlso ch = "#"c Then
                    diese += 1
                ElseIf point >= 0 AndAlso ch = "0"c Then
                    zero += 1
                ElseIf (ch = "E"c OrElse ch = "e"c) AndAlso i + 1 < section.Length AndAlso (section(i + 1) = "+"c OrElse section(i + 1) = "-"c) Then
                    Exit While
                End If
                i += 1
            End While
            Dim pointLitteral As Boolean = False
            If point >= 0 AndAlso zero = 0 Then
                Dim x As Decimal
                Try
                    x = Math.Abs(CDec(v))
                    For k As Integer = 1 To pourcent
                        x *= 100D
                    Next
                    x = Math.Round(x, Math.Min(diese, 28), MidpointRounding.AwayFromZero)
                    pointLitteral = (x = Decimal.Truncate(x))
                Catch ex As OverflowException
                    pointLitteral = False
                End Try
            End If

            Dim sb As New System.Text.StringBuilder()
            Dim apresPoint As Boolean = False
            i = 0
            While i < section.Length
                Dim ch As Char = section(i)
                If ch = """"c Then
                    Dim j As Integer = section.IndexOf(""""c, i + 1)
                    If j < 0 Then j = section.Length
                    For Each lc As Char In section.Substring(i + 1, j - i - 1)
                        sb.Append("\"c).Append(lc)
                    Next
                    i = j + 1
                    Continue While
                ElseIf ch = "\"c Then
                    If i + 1 < section.Length Then sb.Append("\"c).Append(section(i + 1))
                    i += 2
                    Continue While
                ElseIf i = point Then
                    apresPoint = True
                    If pointLitteral Then
                        For Each lc As Char In c.NumberFormat.NumberDecimalSeparator
                            sb.Append("\"c).Append(lc)
                        Next
                    Else
                        sb.Append("."c)
                    End If
                ElseIf ch = "#"c AndAlso apresPoint AndAlso pointLitteral Then
                    ' dropped
                ElseIf ch = "0"c OrElse ch = "#"c OrElse ch = "."c OrElse ch = ","c OrElse ch = "%"c Then
                    sb.Append(ch)
                ElseIf (ch = "E"c OrElse ch = "e"c) AndAlso i + 1 < section.Length AndAlso (section(i + 1) = "+"c OrElse section(i + 1) = "-"c) Then
                    sb.Append(ch).Append(section(i + 1))
                    i += 2
                    Continue While
                Else
                    sb.Append("\"c).Append(ch)
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function

        ' ---- dates ----

        Private Function FormaterDate(ByVal d As Date, ByVal fmt As String, ByVal c As CultureInfo, ByVal jour As FirstDayOfWeek, ByVal semaine As FirstWeekOfYear) As String
            Dim dtf As DateTimeFormatInfo = c.DateTimeFormat
            Dim sb As New System.Text.StringBuilder()
            Dim apresHeure As Boolean = False
            Dim h12 As Boolean = HorsLitteraux(fmt).ToLowerInvariant().Contains("am/pm") OrElse HorsLitteraux(fmt).ToLowerInvariant().Contains("a/p") OrElse HorsLitteraux(fmt).ToLowerInvariant().Contains("ampm")
            Dim i As Integer = 0
            While i < fmt.Length
                Dim ch As Char = fmt(i)
                Dim lc As Char = Char.ToLowerInvariant(ch)
                Dim n As Integer = 1
                While i + n < fmt.Length AndAlso Char.ToLowerInvariant(fmt(i + n)) = lc
                    n += 1
                End While
                Select Case lc
                    Case """"c
                        Dim j As Integer = fmt.IndexOf(""""c, i + 1)
                        If j < 0 Then j = fmt.Length
                        sb.Append(fmt, i + 1, j - i - 1)
                        i = j + 1
                        Continue While
                    Case "\"c
                        If i + 1 < fmt.Length Then sb.Append(fmt(i + 1))
                        i += 2
                        Continue While
                    Case "a"c
                        Dim reste As String = fmt.Substring(i)
                        If reste.StartsWith("am/pm", StringComparison.OrdinalIgnoreCase) Then
                            Dim t As String = If(d.Hour < 12, "AM", "PM")
                            sb.Append(If(Char.IsLower(ch), t.ToLowerInvariant(), t))
                            i += 5
                        ElseIf reste.StartsWith("a/p", StringComparison.OrdinalIgnoreCase) Then
                            Dim t As String = If(d.Hour < 12, "A", "P")
                            sb.Append(If(Char.IsLower(ch), t.ToLowerInvariant(), t))
                            i += 3
                        ElseIf reste.StartsWith("ampm", StringComparison.OrdinalIgnoreCase) Then
                            sb.Append(If(d.Hour < 12, dtf.AMDesignator, dtf.PMDesignator))
                            i += 4
                        Else
                            sb.Append(ch)
                            i += 1
                        End If
                        Continue While
                    Case "c"c
                        sb.Append(CStr(d))
                        n = 1
                    Case "d"c
                        n = Math.Min(n, 6)
                        Select Case n
                            Case 1 : sb.Append(d.Day)
                            Case 2 : sb.Append(d.Day.ToString("00"))
                            Case 3 : sb.Append(dtf.GetAbbreviatedDayName(d.DayOfWeek))
                            Case 4 : sb.Append(dtf.GetDayName(d.DayOfWeek))
                            Case 5 : sb.Append(d.ToString(dtf.ShortDatePattern, c))
                            Case 6 : sb.Append(d.ToString(dtf.LongDatePattern, c))
                        End Select
                        apresHeure = False
                    Case "w"c
                        n = Math.Min(n, 2)
                        If n = 1 Then
                            sb.Append(((CInt(d.DayOfWeek) - PremierJour(jour, c) + 7) Mod 7) + 1)
                        Else
                            sb.Append(c.Calendar.GetWeekOfYear(d, RegleSemaine(semaine, c), CType(PremierJour(jour, c), DayOfWeek)))
                        End If
                        apresHeure = False
                    Case "m"c
                        n = Math.Min(n, 4)
                        If n <= 2 AndAlso apresHeure Then
                            sb.Append(If(n = 1, d.Minute.ToString(), d.Minute.ToString("00")))
                        Else
                            Select Case n
                                Case 1 : sb.Append(d.Month)
                                Case 2 : sb.Append(d.Month.ToString("00"))
                                Case 3 : sb.Append(dtf.GetAbbreviatedMonthName(d.Month))
                                Case 4 : sb.Append(dtf.GetMonthName(d.Month))
                            End Select
                        End If
                        apresHeure = False
                    Case "q"c
                        n = 1
                        sb.Append((d.Month - 1) \ 3 + 1)
                        apresHeure = False
                    Case "y"c
                        If n >= 4 Then
                            n = 4 : sb.Append(d.Year.ToString("0000"))
                        ElseIf n >= 2 Then
                            n = 2 : sb.Append((d.Year Mod 100).ToString("00"))
                        Else
                            sb.Append(d.DayOfYear)
                        End If
                        apresHeure = False
                    Case "h"c
                        n = Math.Min(n, 2)
                        Dim h As Integer = d.Hour
                        If h12 Then
                            h = h Mod 12
                            If h = 0 Then h = 12
                        End If
                        sb.Append(If(n = 1, h.ToString(), h.ToString("00")))
                        apresHeure = True
                    Case "n"c
                        n = Math.Min(n, 2)
                        sb.Append(If(n = 1, d.Minute.ToString(), d.Minute.ToString("00")))
                        apresHeure = False
                    Case "s"c
                        n = Math.Min(n, 2)
                        sb.Append(If(n = 1, d.Second.ToString(), d.Second.ToString("00")))
                        apresHeure = False
                    Case "t"c
                        If n >= 5 Then
                            n = 5
                            sb.Append(d.ToString(dtf.LongTimePattern, c))
                            apresHeure = False
                        Else
                            sb.Append(fmt, i, n)
                        End If
                    Case "/"c
                        n = 1
                        sb.Append(dtf.DateSeparator)
                    Case ":"c
                        n = 1
                        sb.Append(dtf.TimeSeparator)
                    Case Else
                        sb.Append(fmt, i, n)
                End Select
                i += n
            End While
            Return sb.ToString()
        End Function

        Private Function PremierJour(ByVal jour As FirstDayOfWeek, ByVal c As CultureInfo) As Integer
            If jour = FirstDayOfWeek.System Then Return CInt(c.DateTimeFormat.FirstDayOfWeek)
            Return CInt(jour) - 1
        End Function

        Private Function RegleSemaine(ByVal semaine As FirstWeekOfYear, ByVal c As CultureInfo) As CalendarWeekRule
            Select Case semaine
                Case FirstWeekOfYear.FirstFourDays : Return CalendarWeekRule.FirstFourDayWeek
                Case FirstWeekOfYear.FirstFullWeek : Return CalendarWeekRule.FirstFullWeek
                Case FirstWeekOfYear.System : Return c.DateTimeFormat.CalendarWeekRule
            End Select
            Return CalendarWeekRule.FirstDay
        End Function

    End Module

End Namespace
