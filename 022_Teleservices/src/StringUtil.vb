Option Compare Binary

''' <summary>
''' Strings of fields. A list is written as its separator, then each field followed by the same
''' separator: sep0 &amp; "a" &amp; sep0 &amp; "b" &amp; sep0. The first character of the list is its
''' separator, so a field may itself hold a list written with another separator (Sep1, Sep2...).
''' Extr reads the fields one after the other: on its first call it puts the header SepExtr and a
''' five-digit position in front of the string (the string is ByRef), and each call moves that
''' position to the separator that closes the field it returned.
''' </summary>
Public Module StringUtil

    Public Const sep0 As String = ChrW(2)
    Public Const Sep1 As String = "$"
    Public Const Sep2 As String = "|"
    ''' <summary>
    ''' Marks a string whose reading position is kept in front of it; also separates a name from
    ''' its code in the lines of the medical summary.
    ''' </summary>
    Public Const SepExtr As String = ChrW(1)

    ''' <summary>
    ''' Decimal separator of the running culture, and the other one (a typed "." becomes ",").
    ''' </summary>
    Public ReadOnly Property SepDeci As String
        Get
            Return Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        End Get
    End Property

    Public ReadOnly Property AutreSepDeci As String
        Get
            Return If(SepDeci = ",", ".", ",")
        End Get
    End Property

    ''' <summary>
    ''' Returns the next field after skipping NbChaineSautee fields; "" past the last field.
    ''' </summary>
    Public Function Extr(ByRef s As String, Optional ByRef NbChaineSautee As Short = 0) As String
        If s Is Nothing Then s = ""
        If Left(s, 1) <> SepExtr Then
            If Len(s) = 0 Then s = sep0 & sep0
            s = SepExtr & "00007" & s
        End If
        Dim sep As String = Mid(s, 7, 1)
        Dim pos As Integer = CInt(Val(Mid(s, 2, 5)))
        Dim champ As String = ""
        For i As Integer = 0 To NbChaineSautee
            If pos >= Len(s) Then
                champ = ""
                Exit For
            End If
            Dim suivant As Integer = InStr(pos + 1, s, sep, CompareMethod.Binary)
            If suivant = 0 Then suivant = Len(s) + 1
            champ = Mid(s, pos + 1, suivant - pos - 1)
            pos = suivant
        Next
        Mid(s, 2, 5) = Format(Math.Min(pos, 99999), "00000")
        Return champ
    End Function

    ''' <summary>
    ''' The next field as a number, 0 when it is empty or not a number.
    ''' </summary>
    Public Function ExtrNum(ByRef s As String, Optional ByRef NbChaineSautee As Short = 0) As Double
        Dim a As String = Extr(s, NbChaineSautee)
        If a = "" Then Return 0
        Try
            Return CDbl(a)
        Catch ex As InvalidCastException
            Return 0
        End Try
    End Function

    Public Function ExtrBool(ByRef s As String, Optional ByRef NbChaineSautee As Short = 0) As Boolean
        Return ExtrNum(s, NbChaineSautee) <> 0
    End Function

    ''' <summary>
    ''' The other decimal separator replaced by the one of the culture: "12.5" gives "12,5" in French.
    ''' </summary>
    Public Function VerifSepDeci(ByVal valeur As Object) As String
        If valeur Is Nothing OrElse IsDBNull(valeur) Then Return ""
        Return Replace(CStr(valeur), AutreSepDeci, SepDeci)
    End Function

    ''' <summary>
    ''' Upper case without accents, as names stand on the cards: "Hélène" gives "HELENE".
    ''' </summary>
    Public Function ucasejc(ByVal s As Object) As String
        If s Is Nothing OrElse IsDBNull(s) Then Return ""
        Dim decompose As String = CStr(s).Normalize(Text.NormalizationForm.FormD)
        Dim sb As New Text.StringBuilder
        For Each c As Char In decompose
            If Globalization.CharUnicodeInfo.GetUnicodeCategory(c) <> Globalization.UnicodeCategory.NonSpacingMark Then sb.Append(c)
        Next
        Return UCase(sb.ToString().Normalize(Text.NormalizationForm.FormC))
    End Function

    ''' <summary>
    ''' Text laid out under a label: each line after the first starts with retrait spaces.
    ''' </summary>
    Public Function MiseEnFormeChaine(ByVal s As Object, ByVal retrait As Integer) As String
        If s Is Nothing OrElse IsDBNull(s) Then Return ""
        Dim lignes() As String = CStr(s).Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
        Return String.Join(vbCrLf & Space(retrait), lignes)
    End Function

    ''' <summary>
    ''' A French phone number by pairs: "0123456789" gives "01 23 45 67 89". Anything that is not
    ''' ten digits once spaces, dots and dashes are taken out is returned as it came.
    ''' </summary>
    Public Function formatel(ByVal tel As String) As String
        If tel Is Nothing Then Return ""
        Dim chiffres As String = tel.Replace(" ", "").Replace(".", "").Replace("-", "")
        If chiffres.Length <> 10 OrElse Not IsNumeric(chiffres) Then Return tel
        Return chiffres.Substring(0, 2) & " " & chiffres.Substring(2, 2) & " " & chiffres.Substring(4, 2) & " " & chiffres.Substring(6, 2) & " " & chiffres.Substring(8, 2)
    End Function

End Module
