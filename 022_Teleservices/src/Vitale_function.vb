Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Card date conversions (021: 63 callers, e.g. interface_entree_vitale.vb:485; 001 and 007 too).
''' </summary>
Public Module Vitale_function

    ''' <summary>
    ''' A card date "aaaammjj" (possibly followed by "0000", as the AMO periods are) as "jj/mm/aaaa":
    ''' "20240315" and "202403150000" give "15/03/2024". A date already written with slashes is
    ''' returned as it is; an empty or too short value gives "".
    ''' </summary>
    Public Function cvdatejjmmaaaa(ByVal dateCarte As String) As String
        If dateCarte Is Nothing Then Return ""
        Dim d As String = Trim(dateCarte)
        If d.IndexOf("/"c) >= 0 Then Return d
        If d.Length >= 10 AndAlso d.Chars(4) = "-"c Then Return Mid(d, 9, 2) & "/" & Mid(d, 6, 2) & "/" & Left(d, 4)
        If d.Length < 8 Then Return ""
        Return Mid(d, 7, 2) & "/" & Mid(d, 5, 2) & "/" & Left(d, 4)
    End Function

End Module
