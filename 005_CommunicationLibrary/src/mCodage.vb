Public Module mCodage

    Function Codage(ByRef word As String) As String
        'pass encode
        'ce sous programme cache le pass
        'c'est un ou exclusif de chaque car du pass avec
        'le caractere correspondant du mot(ie BANDIT)
        Dim Con, Final, lettre_fin As String
        Dim res, i As Short
        Dim Codage_word As Object
        Final = ""
        Con = ""
        lettre_fin = ""
        Codage = ""
        i = 1

        For Codage_word = 1 To Len(word)
            If i = 7 Then
                i = 1
            End If
            Con = Mid("BANDIT", i, 1)
            i = i + 1
            lettre_fin = Mid(word, Codage_word, 1)
            'caractere imbriqué

            'codage proprement dit
            res = Asc(Con) Xor Asc(lettre_fin)

            Select Case res
                Case 0 To 32
                    'on evite les caracteres de controle
                    'print et all
                    Final = Chr(253) + Chr(res + 40)

                Case 127 To 159

                    Final = Chr(254) + Chr(res + 40)

                Case 253 To 255

                    Final = Chr(255) + Chr(res - 40)
                Case Else
                    'code binaire compris entre 33 et 253
                    'bon garçon va en paix trouver tes camarades

                    'codage proprement dit
                    Final = Chr(res)

            End Select

            Codage = Codage + Final

        Next Codage_word
    End Function

    Function decodage(ByRef word As String) As String
        'code mais marche pas avec certains caractere
        'pass decode
        'ce sous programme decache le pass
        'c'est un ou exclusif de chaque car du pass avec
        'le caractere correspondqnt du mot(ie BANDIT)
        Dim Con, Final, lettre_fin As String
        Dim res, i As Short
        Dim decodage_word As Object
        'decodage preparatoire

        decodage = ""
        i = 1


        For decodage_word = 1 To Len(word)

            'car binaire
            lettre_fin = Mid(word, decodage_word, 1)
            res = Asc(lettre_fin)
            Select Case res
                Case 253
                    'car de controle
                    decodage_word = decodage_word + 1
                    lettre_fin = Mid(word, decodage_word, 1)
                    res = Asc(lettre_fin)
                    res = res - 40
                Case 254
                    'car de controle
                    decodage_word = decodage_word + 1
                    lettre_fin = Mid(word, decodage_word, 1)
                    res = Asc(lettre_fin)
                    res = res - 40
                Case 255
                    'car de controle
                    decodage_word = decodage_word + 1
                    lettre_fin = Mid(word, decodage_word, 1)
                    res = Asc(lettre_fin)
                    res = res + 40
            End Select
            'decodage proprement dit

            If i = 7 Then
                i = 1
            End If
            Con = Mid("BANDIT", i, 1)
            i = i + 1
            Final = Chr(Asc(Con) Xor res)
            decodage = decodage + Final
        Next decodage_word
    End Function

End Module
