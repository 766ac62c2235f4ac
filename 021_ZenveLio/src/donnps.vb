Option Compare Text

Imports Teleservices

Namespace ZenveLio
Module donnps
    ''' <summary>
    ''' Strucuture des données Prodpore
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure situ
        Dim modexe As Short
        Dim sectact As Short
        Dim typidstr As Short
        Dim noidstruc As String
        Dim cleidstruc As Short
        Dim raisocstruc As String
        Dim typidps As Short
        Dim noidps As String
        Dim cleidps As Short
        Dim typidpsr As Short
        Dim noidpsr As String
        Dim cleidpsr As Short
        Dim cconv As Short
        Dim specia As Short
        Dim zontarif As Short
        Dim zonik As Short
        Dim agre1 As Short
        Dim agre2 As Short
        Dim agre3 As Short
        Dim habfse As Short
        Dim hablot As Short
    End Structure
    Public Structure profsan
        Dim typident As String
        Dim noident As String
        Dim cleident As String
        ''' <summary>
        ''' Two characters held inline when marshalled.
        ''' </summary>
        <VBFixedString(2), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=2)> Public civil() As Char
        Dim nomps As String
        Dim prenomps As String
        Dim situact As situ

    End Structure

    ''' <summary>
    ''' Bounds 0 to 5 give six records.
    ''' </summary>
    Public prosant(5) As profsan

    ''' <summary>
    ''' Returns 0 when the last character matches the computed key, and -1 otherwise or when the
    ''' length is not 9 or 11. Nothing has length 0 and is rejected.
    ''' </summary>
    Function controlecle(ByRef idpr)
        Dim i
        Dim cpt As String, clecal As Short
        cpt = ""
        '---------------------------------------------
        ' idpr est un nombre de 9 ou 11 chiffres
        ' le dernier est la clé de contrôle
        ' La clé est sur un chiffre
        ' * on additionne les chiffres de rang pair
        ' * on double chacun des chiffres de rang impair
        '   et on additionne leurs chiffres
        ' * la clé, c'est ce qu'il faut ajouter à l'unité
        '   dans la somme S pour avoir le multiple de 10
        '   supérieur
        ' implémentation en Visual Basic
        ' * un nombre est une chaîne
        ' * dans un identifiant de 9 caractères, une lettre
        '   remplace un chiffre :
        '   A=1,B=2,C=3,D=4,E=5,F=6,G=7,H=8,I=9
'============================================================================================
'Si l'identifiant est de longueur 11
'Il est repris tel quel et doit être numérique
'============================================================================================
        If Len(idpr) <> 9 And Len(idpr) <> 11 Then
            controlecle = -1
            Exit Function
        End If
        If Len(idpr) = 9 Then
            Dim lettre As String
            For i = 1 To 9
                If IsNumeric(Mid(idpr, i, 1)) Then
                    cpt = cpt + Mid(idpr, i, 1)

                Else
                    lettre = Mid(idpr, i, 1)
                    ' Under Option Compare Text this match ignores case, so "a" counts as 1. Any
                    ' other character adds nothing, which leaves cpt shorter.
                    Select Case lettre
                        Case "A"
                            cpt = cpt + "1"
                        Case "B"
                            cpt = cpt + "2"
                        Case "C"
                            cpt = cpt + "3"
                        Case "D"
                            cpt = cpt + "4"
                        Case "E"
                            cpt = cpt + "5"
                        Case "F"
                            cpt = cpt + "6"
                        Case "G"
                            cpt = cpt + "7"
                        Case "H"
                            cpt = cpt + "8"
                        Case "I"
                            cpt = cpt + "9"
                    End Select
                End If
            Next
        Else
            cpt = idpr
        End If
        'Fin Modif
        If Not IsNumeric(cpt) Then
            controlecle = -1
            Exit Function
        End If
        clecal = 0
        ' Walks right to left from the character before the key, so the digit next to the key is
        ' always doubled, for 9 and 11 characters alike.
        For i = Len(cpt) - 2 To 0 Step -1
            If Int(i / 2) * 2 = i Then
                'chiffre de rang pair
                clecal = clecal + Val(Mid(cpt, i + 1, 1))
            Else
                'chiffre de rang impair
                If 2 * Val(Mid(cpt, i + 1, 1)) < 10 Then
                    clecal = clecal + 2 * Val(Mid(cpt, i + 1, 1))
                Else
                    ' Adds 1 + 2d instead of the digit sum 2d - 9. The two differ by 10, so the
                    ' units digit of clecal, the only part used, stays the same. For d=7 it adds
                    ' 15 instead of 5.
                    clecal = clecal + 1 + 2 * Val(Mid(cpt, i + 1, 1))
                End If
            End If
        Next i
        ' Str puts a leading space before positive numbers, so Right takes the units digit. A
        ' clecal of 23 gives key 7; a clecal of 30 gives 10, whose last character 0 is the key.
        ' The last character of idpr is compared as it stands, so a letter there never matches.
        If Right(idpr, 1) = Right((10 - Val(Right(Str(clecal), 1))).ToString("0"), 1) Then
            controlecle = 0
        Else
            controlecle = -1
        End If
        '---------------------------------------------
    End Function

    ''' <summary>
    ''' Same rule for a fixed 9-digit account number, returning 0 if valid and -1 otherwise.
    ''' </summary>
    Function controlecleacct(ByRef idacc)
        Dim clecal As Short
        Dim o
        '---------------------------------------------
        ' idacc est un nombre de 9 chiffres
        ' le neuvième est la clé de contrôle
        ' La clé est sur un chiffre
        ' * on additionne les chiffres de rang pair
        ' * on double chacun des chiffres de rang impair
        '   et on additionne leurs chiffres
        ' * la clé, c'est ce qu'il faut ajouter à l'unité
        '   dans la somme S pour avoir le multiple de 10
        '   supérieur

        If Len(idacc) <> 9 Then
            controlecleacct = -1
            Exit Function
        End If


        If Not IsNumeric(idacc) Then
            controlecleacct = -1
            Exit Function
        End If

        clecal = 0
        For o = 7 To 0 Step -1
            If Int(o / 2) * 2 = o Then
                'chiffre de rang pair
                clecal = clecal + Val(Mid(idacc, o + 1, 1))
            Else
                'chiffre de rang impair
                If 2 * Val(Mid(idacc, o + 1, 1)) < 10 Then
                    clecal = clecal + 2 * Val(Mid(idacc, o + 1, 1))
                Else
                    clecal = clecal + 1 + 2 * Val(Mid(idacc, o + 1, 1))
                End If
            End If
        Next o
        If Right(idacc, 1) = Right((10 - Val(Right(Str(clecal), 1))).ToString("0"), 1) Then
            controlecleacct = 0
        Else
            controlecleacct = -1
        End If
        '---------------------------------------------
    End Function

    ''' <summary>
    ''' Checks only the length, the numeric content of 11-character ids and that situec is not 0. No
    ''' key is computed.
    ''' </summary>
    Function controlepres(ByVal idpr)

        If Len(idpr) <> 9 And Len(idpr) <> 11 Then
            controlepres = -1
            Exit Function
        End If
        If Len(idpr) = 11 Then If Not IsNumeric(idpr) Then controlepres = -1 : Exit Function
        If structures_publiques_cps.situec = 0 Then controlepres = -1 : Exit Function
        controlepres = 0
    End Function
End Module
End Namespace
