Option Compare Text

Imports System.Text

Public Module insc

    ''' <summary>
    ''' Maps a lowercase hex digit's character code to 0-15; any other code, uppercase 'A'-'F'
    ''' included, returns 0.
    ''' </summary>
    Public Function hextoint(ByRef entree As Short) As Short
        Select Case entree
            Case 48 To 59 ' de '0' a '9' en code ASCII
                hextoint = entree - 48
            Case 97 To 102 ' de 'a' à 'f' en code ASCII
                hextoint = entree - 87
            Case Else
        End Select
        Return hextoint
    End Function

    ''' <summary>
    ''' Corsican codes 2A and 2B become 19 and 18 so the number is numeric. The key is 97 minus
    ''' the number mod 97, so remainder 5 gives "92" and remainder 0 gives "97". Returns "" when
    ''' the text is not numeric.
    ''' </summary>
    Public Function getCleNir(ByVal nir As String) As String
        Dim nirTemp As String = nir

        nirTemp = nirTemp.Replace(" ", "")
        nirTemp = nirTemp.Replace("2A", "19")
        nirTemp = nirTemp.Replace("2B", "18")
        If IsNumeric(nirTemp) Then
            Dim nirNumerique As Int64 = Convert.ToInt64(nirTemp)
            Dim cle As Int32 = 97 - (nirNumerique Mod 97)

            Return cle.ToString("00")
        End If
        Return ""
    End Function
    ''' <summary>
    ''' The key must be exactly two characters and numeric; it is then compared as a number
    ''' against the computed key.
    ''' </summary>
    Public Function isNirEtCleValide(ByVal nir As String, ByVal cle As String) As Boolean

        If cle.Length <> 2 Then
            Return False
        Else
            If IsNumeric(cle) = False Then
                Return False
            End If
        End If


        Dim cleCalcule = getCleNir(nir)
        ' Empty means the NIR was not numeric.
        If cleCalcule.Length = 0 Then
            Return False
        End If

        If Convert.ToInt32(cle) = Convert.ToInt32(cleCalcule) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns False on any bad input and leaves the outputs untouched, except insc, which is
    ''' cleared only when the key does not match the NIR. Requires a 13-character NIR, a 2-digit
    ''' key and a 6-digit birth date.
    ''' </summary>
    Public Function calculer_insc(ByRef prenom As String, ByRef NIR As String, ByRef clenir As String, ByRef Datenaissance As String, ByRef insc As String, ByRef cle As String) As Boolean
        Dim i As Int32                  ' Indice multiple
        Dim prenomnormalise As String   ' Prenom normalisé
        Dim debutprenom As String       ' Premiers 10 caractères du prénom
        Dim databrut As String          ' Données brutes
        Dim datahash As String          ' Données sha256 hachées

        Dim colonneHexaSha256 As Int32  ' Indice de colonne Sha256

        Dim puissance As Int16          ' Indice puissance 16
        Dim puisance_i As Int16         ' Puissance i de 16

        Dim hexadeci As Int16           ' Code hexadecimal
        Dim hexadeciEnDecimal(16) As Int16   ' Code hexadezimal en décimal
        Dim puisancehexa As Decimal     ' Puissance hexa
        Dim sha256enbinaire As Decimal  ' Code SHA256 en "binaire"
        Dim resultatModulo97() As Int16 'Resultat du modulo97

        Calculer_insc = False

        debutprenom = Space(10)
        databrut = Space(6)
        datahash = Space(13)

        Dim data As String = Space(29) ' data à Hasher
        Dim SHA_256 As String

        ReDim resultatModulo97(16)
        sha256enbinaire = 0
        puisancehexa = 0

        ' Vérifier que l'on dispose du NIR
        If Len(NIR) <> 13 Then Exit Function
        ' Vérifier que l'on dispose de la clé du NIR
        If Len(clenir) <> 2 Then Exit Function
        ' Vérifier que l'on dispose d'une date de naissance
        If Len(Datenaissance) <> 6 Then Exit Function
        ' On ne prend pas le prénom usuel

        If IsNumeric(Datenaissance) = False Then Exit Function
        If IsNumeric(clenir) = False Then Exit Function

        If isNirEtCleValide(NIR, clenir) = False Then
            insc = ""
            Exit Function
        End If

        ' Normalisation de du prénom
        prenomnormalise = normalizepourinsc(prenom)
        ' Premiers 10 caractères du prénom
        debutprenom = Left(prenomnormalise, 10)
        databrut = Datenaissance
        datahash = NIR
        ' Up to 10 characters of the normalized first name, then the 6-character date and the
        ' 13-character NIR; the result is 29 characters only when the name has at least 10.
        data = debutprenom & databrut & datahash ' Concatenation des données
        ' hextoint reads only lowercase hex digits, so this hash string must be lowercase.
        SHA_256 = Modsha256.SHA256(data)
        insc = "0"
        ' chaque caractère hexa de SHA256 est converti en valeur décimale
        ' et multiplié par une puissance de 16
        For puissance = 1 To 16
            ' Builds 16^(16 - puissance): 16^15 for the first digit down to 1 for the
            ' sixteenth. The first 16 hex digits thus form a value below 2^64, which a Decimal
            ' holds exactly.
            puisancehexa = 1
            For puisance_i = 1 To 16 - puissance
                puisancehexa = puisancehexa * 16
            Next
            ' Valeur décimale des caractères hexadécimaux 0-9A-F
            hexadeciEnDecimal(puissance) = hextoint(Asc(Mid(SHA_256, puissance, 1)))

            ' Code SHA_256 exprimé dan une somme multiple de puissances de 16
            sha256enbinaire += puisancehexa * hexadeciEnDecimal(puissance)
        Next
        ' SHA256 (tronqué à 20 caractères)
        insc = Right("00000000000000000000" & sha256enbinaire, 20)
        ' Calcul de la clé
        Dim multipleModulo97 As Decimal = 97 * Int(sha256enbinaire / 97)

        ' Remainder of the value mod 97, from 0 to 96.
        Dim intermMod As Int32 = sha256enbinaire - multipleModulo97

        ' The key ranges from 01 to 97: remainder 96 gives "01", remainder 0 gives "97".
        cle = (97 - intermMod).ToString("00")


        Calculer_insc = True     ' retour dans le module principal

    End Function ' calculer_insc
    ''' <summary>
    ''' Removes spaces, uppercases, folds the listed accented capitals to one plain letter, then
    ''' keeps only A-Z and 0-9, so "Hélène" becomes "HELENE".
    ''' </summary>
    Public Function normalizepourinsc(ByRef entree As Object) As String
        Dim sortie As String = UCase(Replace(entree, " ", ""))

        sortie = Replace(sortie, "È", "E")
        sortie = Replace(sortie, "É", "E")
        sortie = Replace(sortie, "Ê", "E")
        sortie = Replace(sortie, "Ë", "E")

        sortie = Replace(sortie, "À", "A")
        sortie = Replace(sortie, "Á", "A")
        sortie = Replace(sortie, "Â", "A")
        sortie = Replace(sortie, "Ã", "A")
        sortie = Replace(sortie, "Ä", "A")
        sortie = Replace(sortie, "Å", "A")
        sortie = Replace(sortie, "Æ", "A")

        sortie = Replace(sortie, "Ð", "D")
        sortie = Replace(sortie, "ð", "D")

        sortie = Replace(sortie, "Ò", "O")
        sortie = Replace(sortie, "Ó", "O")
        sortie = Replace(sortie, "Ô", "O")
        sortie = Replace(sortie, "Õ", "O")
        sortie = Replace(sortie, "Ö", "O")
        sortie = Replace(sortie, "Ø", "O")

        sortie = Replace(sortie, "Ý", "Y")
        sortie = Replace(sortie, "Ç", "C")

        sortie = Replace(sortie, "Ì", "I")
        sortie = Replace(sortie, "Í", "I")
        sortie = Replace(sortie, "Î", "I")
        sortie = Replace(sortie, "Ï", "I")

        sortie = Replace(sortie, "Ñ", "N")
        sortie = Replace(sortie, "Ù", "U")
        sortie = Replace(sortie, "Ú", "U")
        sortie = Replace(sortie, "Û", "U")
        sortie = Replace(sortie, "Ü", "U")

        sortie = Replace(sortie, "ß", "B")
        sortie = Replace(sortie, "Š", "S")
        sortie = Replace(sortie, "Ÿ", "Y")

        Dim Retour As String
        Retour = ""

        Dim i As Int32

        For i = 1 To Len(sortie)
            Dim car As String = Mid(sortie, i, 1)
            Select Case car
                ' Under Option Compare Text this range test uses text comparison, not
                ' character codes.
                Case "A" To "Z", "0" To "9"
                    Retour = Retour & car
                Case Else
                    Retour = Retour
            End Select
        Next i

        sortie = Replace(Retour, " ", "")

        Return sortie

    End Function

End Module
