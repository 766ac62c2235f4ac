' Helpers for teleservices screens: converting 1 to a boolean, checking and reformatting date
' text, grouping a NIR string into spaced blocks, and removing accents. With Option Strict Off,
' trtdatechange can take any object with Text and ForeColor members and bind to them at run time.
' SupprimeTousLesAccents calls SupprimeAccent once per accented letter, and each call replaces
' every occurrence in a working copy.
Option Compare Text
Option Strict Off
Option Explicit On

Public Module interface_generale

    ''' <summary>
    ''' Returns True converted to Short, which is -1, when valeur equals 1, and 0 otherwise.
    ''' </summary>
    Function truesiun(ByRef valeur As Object) As Short
        If valeur = 1 Then
            truesiun = True
        Else
            truesiun = False
        End If
    End Function


    ''' <summary>
    ''' Only impossible values are flagged: a month above 12, or a day above that month's maximum,
    ''' with February allowed 29. For example, 20230231 gives day 31 &gt; 29, so True. Input of any
    ''' length other than 8 returns False.
    ''' </summary>
    Public Function isdatelunaire(ByVal dateaaaammjj As String) As Boolean
        isdatelunaire = False
        If Len(dateaaaammjj) <> 8 Then Exit Function
        If CDbl(Mid(dateaaaammjj, 5, 2)) > 12 Then isdatelunaire = True : Exit Function

        Select Case Mid(dateaaaammjj, 5, 2)
            Case "01", "03", "05", "07", "08", "10", "12"
                If CDbl(Mid(dateaaaammjj, 7, 2)) > 31 Then isdatelunaire = True : Exit Function
            Case "02"
                If CDbl(Mid(dateaaaammjj, 7, 2)) > 29 Then isdatelunaire = True : Exit Function
            Case Else
                If CDbl(Mid(dateaaaammjj, 7, 2)) > 30 Then isdatelunaire = True : Exit Function
        End Select

    End Function

    ''' <summary>
    ''' After spaces are removed and letters are uppercased, characters are regrouped as
    ''' 1-2-2-2-3-3-2 with spaces between groups. Shorter input stops at the last group it reaches,
    ''' and characters past the fifteenth are dropped. For example, 185057512345678 becomes 1 85 05
    ''' 75 123 456 78.
    ''' </summary>
    Function trtNIRChange(nir As String) As String
        Dim I As Integer = 0
        Dim NIRTemp As String = ""
        nir = nir.Replace(" ", "")
        nir = nir.ToUpper()
        NIRTemp = NIRTemp & Left(nir, 1)
        If (nir.Length > 1) Then
            NIRTemp = NIRTemp & " "
            NIRTemp = NIRTemp & Mid(nir, 2, 2)
        End If
        If (nir.Length > 3) Then
            NIRTemp = NIRTemp & " "
            NIRTemp = NIRTemp & Mid(nir, 4, 2)
        End If
        If (nir.Length > 5) Then
            NIRTemp = NIRTemp & " "
            NIRTemp = NIRTemp & Mid(nir, 6, 2)
        End If
        If (nir.Length > 7) Then
            NIRTemp = NIRTemp & " "
            NIRTemp = NIRTemp & Mid(nir, 8, 3)
        End If
        If (nir.Length > 10) Then
            NIRTemp = NIRTemp & " "
            NIRTemp = NIRTemp & Mid(nir, 11, 3)
        End If
        If (nir.Length > 13) Then
            NIRTemp = NIRTemp & " "
            NIRTemp = NIRTemp & Mid(nir, 14, 2)
        End If
        Return NIRTemp
    End Function

    ''' <summary>
    ''' The reformatted text is only returned. The control is just recoloured, and the colour test
    ''' reads its current Text, not the returned value.
    ''' </summary>
    Public Function trtdatechange(ByVal textedate As Object) As String
        trtdatechange = textedate.text
        ' Eight digits with no slash are read as ddmmyyyy, so 15032021 becomes 15/03/2021 if that
        ' is a valid date.
        If Len(textedate.text) = 8 And IsNumeric(textedate.text) Then
            If InStr(1, textedate.text, "/", CompareMethod.Text) = Nothing Then
                If IsDate(Mid(textedate.text, 1, 2) & "/" & Mid(textedate.text, 3, 2) & "/" & Mid(textedate.text, 5, 4)) Then
                    trtdatechange = Mid(textedate.text, 1, 2) & "/" & Mid(textedate.text, 3, 2) & "/" & Mid(textedate.text, 5, 4)
                End If
            End If
        End If
        If Len(textedate.text) = 6 And IsNumeric(textedate.text) Then
            If InStr(1, textedate.text, "/", CompareMethod.Text) = Nothing Then
                ' Six digits are read as ddmmyy and given a four-digit year, unless the first pair
                ' is 19 or the last pair is 20.
                If Val(Mid(textedate.text, 1, 2)) <> 19 And Val(Mid(textedate.text, 5, 2)) <> 20 Then
                    If IsDate(Mid(textedate.text, 1, 2) & "/" & Mid(textedate.text, 3, 2) & "/" & Mid(textedate.text, 5, 2)) Then
                        trtdatechange = Format(CDate(Mid(textedate.text, 1, 2) & "/" & Mid(textedate.text, 3, 2) & "/" & Mid(textedate.text, 5, 2)), "dd/MM/yyyy")
                    End If
                End If
            End If
        End If
        If IsDate(textedate.Text) Then
            ' Black is used only for dates after 1 January 2001 up to 31 December 3999; other
            ' dates and non-dates turn red.
            If CDate(textedate.Text) > #1/1/2001# And CDate(textedate.Text) <= #12/31/3999# Then
                textedate.ForeColor = System.Drawing.Color.Black
            Else
                textedate.ForeColor = System.Drawing.Color.Red
            End If
        Else
            textedate.ForeColor = System.Drawing.Color.Red
        End If

    End Function

    ''' <summary>
    ''' All work is done on the copy s1, so the caller's variable is unchanged despite ByRef.
    ''' </summary>
    Public Function SupprimeTousLesAccents(ByRef s As String) As String
        Dim s1 As String = s
        Dim CaractereAccent As String, CaractereSansAccent As String
        CaractereAccent = "à" : CaractereSansAccent = "a" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "â" : CaractereSansAccent = "a" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "ä" : CaractereSansAccent = "a" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "é" : CaractereSansAccent = "e" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "è" : CaractereSansAccent = "e" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "ê" : CaractereSansAccent = "e" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "ë" : CaractereSansAccent = "e" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "î" : CaractereSansAccent = "i" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "ï" : CaractereSansAccent = "i" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "ô" : CaractereSansAccent = "o" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "ö" : CaractereSansAccent = "o" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "û" : CaractereSansAccent = "u" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "ü" : CaractereSansAccent = "u" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        CaractereAccent = "ç" : CaractereSansAccent = "c" : SupprimeAccent(s1, CaractereAccent, CaractereSansAccent)
        Return s1
    End Function

    Public Sub SupprimeAccent(ByRef s As String, ByRef CaractereAccent As String, ByRef CaractereSansAccent As String)
        Dim indice As Short, s1 As String = ""
        ' Each pass replaces the first remaining match by rebuilding s from the part before it,
        ' the plain letter and the rest. The loop ends when InStr returns 0. For example, été
        ' becomes eté and then ete.
        While True
            ' Text comparison ignores case, so an uppercase accented letter also matches and is
            ' replaced by the lowercase plain letter.
            indice = InStr(s, CaractereAccent, CompareMethod.Text)
            If indice = Nothing Then Exit While
            If indice > 1 Then s1 = Microsoft.VisualBasic.Left(s, indice - 1)

            s1 += CaractereSansAccent
            If indice < Len(s) Then s1 = s1 & Microsoft.VisualBasic.Mid(s, indice + 1)
            s = s1
        End While

    End Sub
End Module
