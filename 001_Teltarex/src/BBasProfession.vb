' Packs and unpacks the two-entry Profession array to and from one sep0-delimited string. Both
' procedures must keep the same field order: every Libelle first, then Societe, Adresse and Siret
' for each entry in turn.
Option Strict Off
Option Explicit On
Module BBasProfession
    Public Profession(1) As TypeProfession

    Public Structure TypeProfession
        Dim Libelle As String
        Dim Societe As String
        Dim Adresse As String
        Dim Siret As String
    End Structure

    Public Sub DecompProfession(ByRef s As String, ByRef Profession() As TypeProfession)
        Dim i, k As Short
        Dim z As String

        On Error Resume Next
        ' ReDim without Preserve replaces the caller's array with two empty entries before it is
        ' filled.
        ReDim Profession(1)
        On Error GoTo 0

        z = s
        For i = 0 To UBound(Profession)
            k = 0
            Profession(i).Libelle = Teleservices.StringUtil.Extr(z, k)
        Next i

        For i = 0 To UBound(Profession)
            k = 0
            Profession(i).Societe = Teleservices.StringUtil.Extr(z, k)
            k = 0
            Profession(i).Adresse = Teleservices.StringUtil.Extr(z, k)
            k = 0
            Profession(i).Siret = Teleservices.StringUtil.Extr(z, k)
        Next i
    End Sub

    Public Function CompProfession(ByRef Profession() As TypeProfession) As String
        Dim i As Short
        Dim s As String

        s = Teleservices.StringUtil.sep0
        ' With two entries the result is sep0, Libelle 0, Libelle 1, then Societe, Adresse and
        ' Siret of entry 0 and of entry 1, each followed by sep0: eight fields and nine
        ' separators.
        For i = 0 To UBound(Profession)
            s = s & Profession(i).Libelle & Teleservices.StringUtil.sep0
        Next i
        For i = 0 To UBound(Profession)
            s = s & SupprimeSep(Profession(i).Societe) & Teleservices.StringUtil.sep0
            s = s & SupprimeSep(Profession(i).Adresse) & Teleservices.StringUtil.sep0
            s = s & SupprimeSep(Profession(i).Siret) & Teleservices.StringUtil.sep0
        Next i

        CompProfession = s
    End Function
End Module
