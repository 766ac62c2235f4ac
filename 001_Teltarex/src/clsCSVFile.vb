''' <summary>
''' Fichier CSV lu en une fois : donner FileName remplit iFieldData(colonne, ligne), indices à
''' partir de 1, séparateur ";" (ou "," si la première ligne n'a pas de ";"), champs entre
''' guillemets permis.
''' </summary>
Public Class clsCSVFile

    Private nomFichier As String = ""

    Public Property FileName() As String
        Get
            Return nomFichier
        End Get
        Set(ByVal value As String)
            nomFichier = value
            ' Reading happens on every assignment, so setting the same name again re-reads the
            ' file, and a read failure propagates after nomFichier has already changed.
            Lecture()
        End Set
    End Property

    Private Sub Lecture()
        Dim lignes() As String = System.IO.File.ReadAllLines(nomFichier, System.Text.Encoding.Default)
        Dim sep As Char = ";"c
        ' Only the first line picks the separator, and an empty file keeps ";".
        If lignes.Length > 0 AndAlso lignes(0).IndexOf(";"c) < 0 Then sep = ","c
        Dim champs As New List(Of List(Of String))
        Dim nbColonnes As Integer = 0
        For Each l As String In lignes
            ' Blank lines are dropped, so row numbers count only non-blank lines.
            If l.Trim() = "" Then Continue For
            Dim c As List(Of String) = Decoupe(l, sep)
            champs.Add(c)
            nbColonnes = Math.Max(nbColonnes, c.Count)
        Next
        ' ReDim takes upper bounds, so index 0 stays unused. For example, three rows with at most
        ' four fields give iFieldData(4, 3).
        ReDim iFieldData(nbColonnes, champs.Count)
        For ligne As Integer = 1 To champs.Count
            For col As Integer = 1 To nbColonnes
                ' Rows shorter than the widest one are padded with empty strings.
                iFieldData(col, ligne) = If(col <= champs(ligne - 1).Count, champs(ligne - 1)(col - 1), "")
            Next
        Next
    End Sub

    Private Shared Function Decoupe(ByVal ligne As String, ByVal sep As Char) As List(Of String)
        Dim res As New List(Of String)
        Dim champ As New System.Text.StringBuilder
        Dim entreGuillemets As Boolean = False
        Dim i As Integer = 0
        Do While i < ligne.Length
            Dim c As Char = ligne(i)
            If c = """"c Then
                ' Inside quotes, a doubled quote adds one literal quote.
                If entreGuillemets AndAlso i + 1 < ligne.Length AndAlso ligne(i + 1) = """"c Then
                    champ.Append(c)
                    i += 1
                Else
                    entreGuillemets = Not entreGuillemets
                End If
            ElseIf c = sep And Not entreGuillemets Then
                res.Add(champ.ToString())
                champ.Clear()
            Else
                champ.Append(c)
            End If
            i += 1
        Loop
        ' The last field is always added, so "a;b;" yields three fields, the last one empty.
        res.Add(champ.ToString())
        Return res
    End Function

End Class
