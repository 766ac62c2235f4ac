' Turns the free-text entry of medical acts into decoded entries and error spans, and picks
' consultation codes by patient age. VerifSaisiePresta splits an entry on '+'. DecompPresta reads
' the quantity, act code and coefficient of each piece, RechercheActe looks the code up in SP_Rs,
' CCAM or the reference tariffs, and results go into the shared arrays SP_TdecSais and SP_TposErr
' through their counters. When a table row maps a code to another entry text, RechercheActe parses
' that text through VerifSaisiePresta again, with depth bounded by SP_MAXAPPELSRECURS.
' SP_LostFocus_lib copies the live entries out, and SupprimerDecSais and SupprimerErreurs clear
' entries and spans from a given position onwards. Option Compare Text makes the string = and <>
' tests here ignore case.
Option Compare Text

Imports Teleservices

Namespace ZenveLio
Module SPrestLib

    'chargement des actes medecin traitant
    Public SP_Rs As DAO.Recordset

    '=============================================================
    '
    '               Codes ASCIIs autorisés dans les prestations
    '
    '=============================================================

    Public Const SP_MAXAPPELSRECURS As Short = 100

    Public Const SP_KEYBACKSPACE As Short = 8
    Public Const SP_KEYTAB As Short = 9
    Public Const SP_KEYLEFT As Short = 37
    Public Const SP_KEYRIGHT As Short = 39
    Public Const SP_KEYSPACE As Short = 32
    Public Const SP_KEYHOME As Short = 36
    Public Const SP_KEYEND As Short = 35
    Public Const SP_KEYDELETE As Short = 46

    ''' <summary>
    ''' Of these constants, DecompPresta tests only SP_KEYSTAR, the digit range SP_KEY0 to SP_KEY9,
    ''' SP_KEYSLASH and SP_KEYPOINT. SP_KEYAm to SP_KEYZm is the uppercase letter range and SP_KEYA
    ''' to SP_KEYZ the lowercase one.
    ''' </summary>
    Public Const SP_KEYSTAR As Short = 42
    Public Const SP_KEYPLUS As Short = 43
    Public Const SP_KEYSLASH As Short = 47
    Public Const SP_KEY0 As Short = 48
    Public Const SP_KEY9 As Short = 57
    Public Const SP_KEYAm As Short = 65
    Public Const SP_KEYZm As Short = 90
    Public Const SP_KEYA As Short = 97
    Public Const SP_KEYZ As Short = 122

    ''' <summary>
    ''' Several codes repeat earlier ones: 46 is also SP_KEYDELETE, 42 is SP_KEYSTAR and 39 is
    ''' SP_KEYRIGHT, so a Select Case on either name matches the same character.
    ''' </summary>
    Public Const SP_KEYPOINT As Short = 46
    Public Const SP_KEYVIRGULE As Short = 44
    Public Const SP_KEYETOILE As Short = 42
    Public Const SP_KEYGASP As Short = 39

    '----------------------------------------------------------------------
    '
    ' Fonction SP_LostFocus_lib
    '
    '----------------------------------------------------------------------
    '
    ' Réalise le fractionnement en libre, la recherche dans la table
    ' des actes s'il n'y a pas d' erreurs
    ' Renvoie 'vrai' s'il y a des erreurs à l'utilisateur '
    '
    '----------------------------------------------------------------------
    Public Function SP_LostFocus_lib(ByRef SP_Value As String, ByRef pDec() As SP_decSais, ByRef nbrDec As Short, ByRef indicesaisie As Short) As Boolean

        ' The copy below reads SP_TdecSais, SP_NdecSais and SP_NbrErr as they stand once this call
        ' returns.
        Call interface_librairie.verifierSaisie(SP_Value, indicesaisie)

        Dim ii, nbrDecf As Short

        'copie dans un tableau 1 à 1
        nbrDecf = 0
        ' Only slots with a nonzero pos are copied, which skips slots that SupprimerDecSais
        ' blanked. Example: pos values 1, 0 and 5 give two entries in pDec and nbrDec = 2.
        If SP_NdecSais > 0 Then
            For ii = 0 To SP_NdecSais - 1
                If SP_TdecSais(ii).pos Then
                    nbrDecf = nbrDecf + 1
                    ' ReDim Preserve to nbrDecf leaves one spare slot past the last copied entry.
                    ' If nothing is copied, pDec keeps the size the caller gave it.
                    ReDim Preserve pDec(nbrDecf)
                    pDec(nbrDecf - 1).pos = SP_TdecSais(ii).pos
                    pDec(nbrDecf - 1).qte = SP_TdecSais(ii).qte
                    pDec(nbrDecf - 1).acte_equiv = SP_TdecSais(ii).acte_equiv
                    pDec(nbrDecf - 1).prix_acte = SP_TdecSais(ii).prix_acte
                    pDec(nbrDecf - 1).complement_prest = SP_TdecSais(ii).complement_prest
                    pDec(nbrDecf - 1).qualif_depense = SP_TdecSais(ii).qualif_depense
                    pDec(nbrDecf - 1).acte = SP_TdecSais(ii).acte
                    pDec(nbrDecf - 1).coef = SP_TdecSais(ii).coef
                End If
            Next
        End If
        nbrDec = nbrDecf

        ' The result reflects the error count alone, independent of how many entries were copied.
        If SP_NbrErr > 0 Then
            SP_LostFocus_lib = True
        Else
            SP_LostFocus_lib = False
        End If

    End Function

    '-------------------------------------
    'permet de récuperer le prix de la prestation saisie par l'intermédiare
    'ecran de choix qui contens le prix
    '-------------------------------------
    Public Function SP_RecupererPrixActe(ByRef acte As String) As Double

        Dim i As Short
        Dim prix As Double
        prix = 0
        ' Any runtime error, such as UBound failing on an undimensioned SP_PrixPresta, jumps to L0
        ' and returns the 0 set above.
        On Error GoTo L0
        ' Slot 0 is never searched. The scan starts at 1 and stops at the first case-insensitive
        ' match.
        If UBound(SP_PrixPresta) > 0 Then
            For i = 1 To UBound(SP_PrixPresta)
                If UCase(acte) = UCase(SP_PrixPresta(i).presta_Renamed) Then
                    prix = SP_PrixPresta(i).prix
                    ' The matched slot is emptied, so each stored price is handed out once.
                    ' Example: slots ("C", 25) and ("C", 30) give 25, then 30, then 0 over three
                    ' calls.
                    SP_PrixPresta(i).presta_Renamed = ""
                    SP_PrixPresta(i).prix = 0
                    Exit For
                End If
            Next
        End If
        Return prix
L0:
        Return prix
    End Function

    '----------------------------------------------------------------------
    '
    ' Fonction VerifSaisiePresta
    ' Verifie la saisie pour un fractionnement en libre.
    '----------------------------------------------------------------------
    Public Sub VerifSaisiePresta(ByVal posDeb As Short, ByVal posFin As Short, ByVal SubposDeb As Short, ByVal SubposFin As Short, ByVal pActes As String, ByVal iQteMultiplicative As Integer, ByVal iNbreAppelsRecurs As Short, ByVal indicesaisiepresta As Short)

        Dim ii As Short
        Dim iDebSubSaisie As Short

        ' The counter is a ByVal copy, so this increment only affects calls made from here
        ' downwards.
        iNbreAppelsRecurs = iNbreAppelsRecurs + 1
        ' On overflow the whole field span posDeb..posFin is marked in error and nothing is
        ' decoded.
        If iNbreAppelsRecurs > SP_MAXAPPELSRECURS Then
            MsgBox("ERREUR : Nombre maximum d'appels récursifs atteint dans la fonction VerifSaisiePresta")
            Call PositionnerErreurs(posDeb, posFin)
            Exit Sub
        End If

        ' A leading '+' is skipped so a piece does not start on the separator.
        If Mid(pActes, SubposDeb, 1) = "+" Then
            iDebSubSaisie = SubposDeb + 1
        Else
            iDebSubSaisie = SubposDeb
        End If
        ' Also ends here when SubposFin is 0, which is what RechercheActe passes for a row with no
        ' ACTE.
        If iDebSubSaisie > SubposFin Then
            Exit Sub
        End If

        ' Splits on '+' and hands each piece to DecompPresta with its start and end positions in
        ' pActes, while posDeb and posFin stay those of the whole field. Example: "2C+V" over 1..4
        ' gives "2C" at 1..2 and "V" at 4..4. A doubled '+' yields an empty piece, which
        ' DecompPresta ignores, and a trailing '+' adds nothing.
        For ii = iDebSubSaisie To SubposFin
            If Mid(pActes, ii, 1) = "+" Then
                Call DecompPresta(posDeb, posFin, iDebSubSaisie, ii - 1, Mid(pActes, iDebSubSaisie, ii - iDebSubSaisie), iQteMultiplicative, iNbreAppelsRecurs, indicesaisiepresta)
                iDebSubSaisie = ii + 1
            ElseIf ii = SubposFin Then
                Call DecompPresta(posDeb, posFin, iDebSubSaisie, ii, Mid(pActes, iDebSubSaisie, ii - iDebSubSaisie + 1), iQteMultiplicative, iNbreAppelsRecurs, indicesaisiepresta)
                iDebSubSaisie = ii + 1
            End If

        Next
    End Sub

    '----------------------------------------------------------------------
    '
    ' Fonction DecompPresta
    '
    '----------------------------------------------------------------------
    Public Sub DecompPresta(ByVal posDeb As Short, ByVal posFin As Short, ByVal SubposDeb As Short, ByVal SubposFin As Short, ByVal pActes As String, ByVal iQteMultiplicative As Integer, ByVal iNbreAppelsRecurs As Short, ByVal indicesaisie As Short)

        ' Flags are Shorts holding -1 for true and 0 for false, so Not flips them correctly
        ' bitwise. Parsing moves through phases: quantity (bQteTrouvee), act code
        ' (bDebActeTrouve), coefficient (bDebCoef), then trailing text from iDebPresta2. All
        ' positions are 1-based within pActes, the current piece.
        Dim bQteTrouvee, bDebActeTrouve, bDebCoef As Short
        Dim bPointTrouve, bSlashTrouve As Short
        Dim sVarActe As String
        Dim ii As Short
        Dim iQte As Integer
        Dim iFin As Short, iSubDebActe As Short, iSubFinActe As Short, iDebCoef, iDebPresta As Short
        Dim iFinCoef As Short
        Dim sCoef As String = ""
        Dim iDebPresta2 As Short
        Dim stemp As String = ""

        iQte = 1 ' correction demandée le 20/12/01
        bQteTrouvee = 0
        bDebActeTrouve = 0
        bDebCoef = 0
        sVarActe = ""
        iDebPresta = 0
        iSubDebActe = 0
        iSubFinActe = 0
        iDebCoef = 0
        iFin = 0
        bSlashTrouve = 0
        bPointTrouve = 0


        '----- S'il n'y a aucun caractère à vérifier on sort
        If SubposDeb = 0 Or Len(pActes) = 0 Then
            Exit Sub
        End If
        '--- Extraction de la quantite ,de l'acte et du coefficient
        ii = 1
        Dim iCodeAscii As Short
        Do
            ' Each branch below either advances ii by one or, in one case, leaves it unchanged so
            ' the same character is read again in the next phase.
            iCodeAscii = Asc(Mid(pActes, ii, 1))
            If Not bQteTrouvee Then
                ' In detailed mode, digits before '*' are first read as act text, and the '*' then
                ' turns everything read so far into the quantity through Val. Example "3*C": '3'
                ' sets sVarActe to "3", '*' gives iQte 3 and moves the act start to 3, so the act
                ' becomes "C". A piece starting with a letter gets quantity 0.
                If declare32.saisiedetaillee Then
                    Select Case iCodeAscii
                        Case SP_KEYSTAR
                            iDebPresta = ii
                            iSubDebActe = 1
                            iSubFinActe = ii
                            iQte = Val(Mid$(pActes, iSubDebActe, ii - iSubDebActe + 1))
                            bQteTrouvee = -1
                            ii = ii + 1
                            iDebPresta = ii
                        Case SP_KEY0 To SP_KEY9
                            iQte = 0
                            iSubDebActe = ii
                            iFin = ii
                            iDebPresta = 1
                            sVarActe = Mid$(pActes, iDebPresta, ii - iDebPresta + 1)
                            ii = ii + 1
                        Case Else
                            bQteTrouvee = -1
                            iSubDebActe = 0
                            iSubFinActe = 0
                            iQte = 0
                            iDebPresta = 1
                            sVarActe = Mid$(pActes, iDebPresta, ii - iDebPresta + 1)
                            ii = ii + 1
                    End Select
                Else
                    ' Otherwise, leading digits form the quantity, a '*' ends it, and the first
                    ' other character starts the act code. Example "2C": iQte is 2, then 'C' gives
                    ' sVarActe "C" and iDebPresta 2.
                    Select Case iCodeAscii
                        Case SP_KEY0 To SP_KEY9
                            If iSubDebActe = 0 Then iSubDebActe = ii
                            iSubFinActe = ii
                            Try
                                ' Quantities of one million or more, and text that fails to
                                ' convert, are replaced by 0.
                                If Val(Mid(pActes, iSubDebActe, ii - iSubDebActe + 1)) < 1000000 Then
                                    iQte = Val(Mid(pActes, iSubDebActe, ii - iSubDebActe + 1))
                                Else
                                    iQte = 0
                                End If
                            Catch ex As Exception
                                iQte = 0
                            End Try
                            ii = ii + 1
                        Case SP_KEYSTAR
                            bQteTrouvee = -1
                            ii = ii + 1
                        Case Else
                            If iDebPresta = 0 Then iDebPresta = ii
                            iFin = ii
                            sVarActe = Mid$(pActes, iDebPresta, ii - iDebPresta + 1)
                            ii = ii + 1
                            bQteTrouvee = -1
                    End Select
                End If
            Else
                ' Act phase: letters extend sVarActe, a '*' closes the act, and a digit either
                ' extends the act or begins the coefficient.
                If Not bDebActeTrouve Then

                    Select Case iCodeAscii
                        Case SP_KEYSTAR
                            ii = ii + 1
                            bDebActeTrouve = -1
                        Case SP_KEY0 To SP_KEY9
                            If declare32.saisiedetaillee Then
                                If iDebPresta = 0 Then iDebPresta = ii
                                iFin = ii
                                sVarActe = Mid$(pActes, iDebPresta, ii - iDebPresta + 1)
                                ii = ii + 1
                            Else
                                ' Outside detailed mode, a digit starts the coefficient only if
                                ' the letters read so far are a known code whose coefficient is
                                ' allowed. Exit Select then leaves ii unchanged, so the digit is
                                ' reread in the coefficient phase. Example "C1.5": if C qualifies,
                                ' sCoef becomes "1.5" at positions 2..4; if not, '1' joins the
                                ' code and the test repeats at each later digit.
                                If Len(sVarActe) > 0 Then
                                    If RechercheLettreCle(sVarActe) Then
                                        bDebActeTrouve = -1
                                        Exit Select
                                    End If
                                End If
                                If iDebPresta = 0 Then iDebPresta = ii
                                iFin = ii
                                sVarActe = Mid$(pActes, iDebPresta, ii - iDebPresta + 1)
                                ii = ii + 1
                            End If
                        Case Else
                            If iDebPresta = 0 Then iDebPresta = ii
                            iFin = ii
                            sVarActe = Mid$(pActes, iDebPresta, ii - iDebPresta + 1)
                            ii = ii + 1
                    End Select
                ElseIf Not bDebCoef Then

                    ' Coefficient phase: digits plus at most one '/' and one '.' build sCoef from
                    ' iDebCoef to iFinCoef. A second '/' or '.' starts the trailing text without
                    ' leaving this phase.
                    Select Case iCodeAscii
                        Case SP_KEY0 To SP_KEY9
                            If iDebCoef = 0 Then iDebCoef = ii
                            iFinCoef = ii
                            sCoef = Mid$(pActes, iDebCoef, ii - iDebCoef + 1)
                            ii = ii + 1
                        Case SP_KEYSLASH
                            If Not bSlashTrouve Then
                                If iDebCoef = 0 Then iDebCoef = ii
                                iFinCoef = ii
                                sCoef = Mid$(pActes, iDebCoef, ii - iDebCoef + 1)
                                ii = ii + 1
                                bSlashTrouve = -1
                            Else
                                If iDebPresta2 = 0 Then iDebPresta2 = ii
                                stemp = Mid$(pActes, iDebPresta2, ii - iDebPresta2 + 1)
                                ii = ii + 1
                            End If
                        Case SP_KEYPOINT
                            If Not bPointTrouve Then
                                If iDebCoef = 0 Then iDebCoef = ii
                                iFinCoef = ii
                                sCoef = Mid$(pActes, iDebCoef, ii - iDebCoef + 1)
                                ii = ii + 1
                                bPointTrouve = -1
                            Else
                                If iDebPresta2 = 0 Then iDebPresta2 = ii
                                stemp = Mid$(pActes, iDebPresta2, ii - iDebPresta2 + 1)
                                ii = ii + 1
                            End If
                        ' Any other character ends the coefficient. From here on every character,
                        ' digits included, is trailing text from iDebPresta2 onwards.
                        Case Else
                            bDebCoef = -1
                            iDebPresta2 = ii
                            stemp = Mid$(pActes, iDebPresta2, ii - iDebPresta2 + 1)
                            ii = ii + 1
                    End Select

                Else
                    stemp = Mid$(pActes, iDebPresta2, ii - iDebPresta2 + 1)
                    ii = ii + 1
                End If
            End If
            ' Runs after every character: a negative quantity is reset to 1 and a missing
            ' coefficient defaults to "1", so sCoef is never empty after the loop.
            If iQte < 0 Then iQte = 1
            If sCoef = "" Then sCoef = "1"
        Loop While ii <= Len(pActes)

        Dim sActeE As String = ""
        Dim dPrixActeE As Double
        Dim sComplPrestE As String = ""
        Dim sQualDepE As String = ""
        Dim iPosDebErr, iPosFinErr As Short

        '--- Recherche dans la table
        iQte = iQte * iQteMultiplicative
        ' The quantity is scaled by the caller's multiplier, and RechercheActe passes the scaled
        ' value on as the multiplier of any expansion. Example: with a top-level multiplier of 1,
        ' "2X" whose row holds ACTE "3Y" records Y with quantity 6.
        If iDebPresta <> 0 Then
            ' Error positions below add SubposDeb - 1 to turn positions within the piece into
            ' positions within the caller's pActes. Example: SubposDeb 4 and a coefficient at 2..4
            ' mark 5..7.
            Select Case RechercheActe(posDeb, posFin, sVarActe, iQte, iNbreAppelsRecurs, sActeE, dPrixActeE, sComplPrestE, sQualDepE, indicesaisie)
                ' Not found: the whole piece is marked and the act is cleared, so no entry is
                ' recorded.
                Case 0
                    'pas trouvé  mais corrigé par le positionnerErreur: correction demandée le 12/12/01
                    Call PositionnerErreurs(SubposDeb, SubposFin)
                    sVarActe = ""
                ' Found, but either the coefficient is not allowed or the act is CCAM: any typed
                ' coefficient is marked, and the entry itself is kept.
                Case 1
                    If iDebCoef <> 0 Then
                        iPosDebErr = SubposDeb + iDebCoef - 1
                        iPosFinErr = SubposDeb + iFinCoef - 1
                        Call PositionnerErreurs(iPosDebErr, iPosFinErr)
                    End If
                ' Found with the coefficient allowed, or priced from the reference tariff: nothing
                ' to mark.
                Case 2
                ' Reached with 3, when the row expanded into another entry text. The expansion
                ' already recorded its own entries, so this piece only marks its coefficient. It
                ' also clears the act, quantity and quantity start, so it records nothing itself
                ' and skips the quantity check below.
                Case Else
                    If iDebCoef <> 0 Then
                        iPosFinErr = SubposDeb + iDebCoef - 1
                        iPosDebErr = SubposDeb + iFinCoef - 1
                        Call PositionnerErreurs(iPosFinErr, iPosDebErr)
                    End If
                    sVarActe = ""
                    iQte = 0
                    iSubDebActe = 0
            End Select
        End If
        ' Trailing text after the coefficient is marked from its start up to posFin, the end of
        ' the whole field.
        If iDebPresta2 <> 0 Then
            iPosDebErr = SubposDeb + iDebPresta2 - 1
            Call PositionnerErreurs(iPosDebErr, posFin)
        End If

        ' Quantity digits with no act left, either none typed or cleared by a failed lookup, mark
        ' the quantity span.
        If iSubDebActe <> 0 And (sVarActe = "" Or IsDBNull(sVarActe)) Then

            iPosDebErr = SubposDeb + iSubDebActe - 1
            iPosFinErr = SubposDeb + iSubFinActe - 1
            Call PositionnerErreurs(iPosDebErr, iPosFinErr)
        End If

        ' Only pieces with a non-empty act are recorded, and quantity 0 is stored as is. pos is
        ' posDeb, the start of the whole field, so every piece and expansion of one field shares
        ' it; SupprimerDecSais matches on that value.
        If iQte <> -1 And sVarActe <> "" And Not IsDBNull(sVarActe) And sCoef <> "" And Not IsDBNull(sCoef) Then
            SP_NdecSais = SP_NdecSais + 1
            ' The array grows only when the count passes the largest size reached, keeping one
            ' slot past the last entry. Slots freed by SupprimerDecSais are reused.
            If SP_NdecSais > SP_NmaxDecSais Then
                ReDim Preserve SP_TdecSais(SP_NdecSais)
                SP_NmaxDecSais = SP_NdecSais
            End If
            SP_TdecSais(SP_NdecSais - 1).pos = posDeb
            SP_TdecSais(SP_NdecSais - 1).qte = iQte
            SP_TdecSais(SP_NdecSais - 1).acte = sVarActe
            SP_TdecSais(SP_NdecSais - 1).coef = sCoef
            SP_TdecSais(SP_NdecSais - 1).acte_equiv = sActeE
            SP_TdecSais(SP_NdecSais - 1).prix_acte = dPrixActeE
            SP_TdecSais(SP_NdecSais - 1).complement_prest = sComplPrestE
            SP_TdecSais(SP_NdecSais - 1).qualif_depense = sQualDepE
        End If

    End Sub

    'fait l'equivalence d'un acte entre NGAP et libre pour la table de tarification
    Function getTarifActeNGAPSaisi(acte As String, dateSaisie As String) As Double
        Dim Rs1 As DAO.Recordset = Nothing
        Try
            Dim tarif As Double

            ' Selects rows for the current specialty (Fields(13) of situcps(situec), converted by
            ' Val) or for 'ALL', from SAISIE_ACTES suffixed by posteuro.
            Rs1 = bdd.OpenRecordset("SELECT * FROM " & "SAISIE_ACTES" & posteuro & " WHERE SPECIALITE = '" & Val(situcps(situec).Fields(13)) & "' OR SPECIALITE = '" & "ALL" & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            Rs1.MoveFirst()
            ' Single quotes are doubled so the code fits inside the criteria literal. Any failure
            ' in the lookup ends in the Catch and the final Return 0, after closing the recordset
            ' if it was opened.
            Rs1.FindFirst("ACTE_SAISI = '" & Replace(acte, "'", "''") & "'")
            If Rs1.NoMatch Then
                tarif = 0
            Else
                ' The last argument is True when ACTE_EQUIV differs from ACTE, the same flag
                ' RechercheActe computes.
                tarif = interface_entree_tarifs.tarifactuelselondate(Rs1, dateSaisie, Rs1.Fields("ACTE_EQUIV").Value <> Rs1.Fields("ACTE").Value)
            End If
            Rs1.Close()
            Return tarif
        Catch ex As Exception
            If Rs1 IsNot Nothing Then
                Try
                    Rs1.Close()
                Catch
                End Try
            End If
        End Try
        Return 0
    End Function

    'determine le montant du tarif pour le depassement en fonction
    Function getActeTarifDepassement(acteSansDepassement As String, acteDepassement As String, dateSaisie As String) As String
        ' Both tariffs are read before any check, so each call costs two table lookups even when
        ' the answer is already stored or the question is skipped.
        Dim tarifAvecDepassement, tarifSansDepassement As Double
        tarifAvecDepassement = getTarifActeNGAPSaisi(acteDepassement, dateSaisie)
        tarifSansDepassement = getTarifActeNGAPSaisi(acteSansDepassement, dateSaisie)
        ' While a question is being handled the flag is set, so a call arriving meanwhile returns
        ' the overrun act without asking.
        If mutexQuestionCOXb Then Return acteDepassement
        mutexQuestionCOXb = True
        ' The question is asked only while the stored answer is NonPosee. After that, the same
        ' answer is reused on every call for as long as resultatQuestionCOXposee keeps it.
        If resultatQuestionCOXposee = eResultatQuestionCOX.NonPosee Then
            If MsgBox("Souhaitez vous faire un dépassement ?" _
                  & vbCrLf & "Le Tarif remboursé avec dépassement est de " & tarifAvecDepassement _
                  & vbCrLf & "Le Tarif remboursé sans dépassement est de " & tarifSansDepassement, vbYesNo) = vbYes Then
                resultatQuestionCOXposee = eResultatQuestionCOX.Depassement
            Else
                resultatQuestionCOXposee = eResultatQuestionCOX.SansDepassement
            End If
        End If
        mutexQuestionCOXb = False
        If resultatQuestionCOXposee = eResultatQuestionCOX.Depassement Then Return acteDepassement
        Return acteSansDepassement
    End Function

    Function getActeCOX_Table70(medecinTraitant As Boolean, dateSaisie As String) As String
        ' Without a beneficiary index or a valid birth date, COE is returned.
        If benec <= 0 Then Return "COE"
        If Not IsDate(cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))) Then Return "COE"

        Dim DateNaissance As Date = cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))
        Dim dateSaisieCX As Date = dateSaisie
        Dim specialitecx As Integer = Val(situcps(situec).Fields(13))
        Dim optioncoordination As Integer = 0
        If vbcartecps.optioncoordination = "O" Or vbcartecps.optioncoordination = "C" Then optioncoordination = 1
        ' Age thresholds are tested from oldest to youngest and each branch returns, so the first
        ' threshold reached decides. Within a branch, Fields(12) of situcps(situec) equal to 0
        ' gives COA. Equal to 1, or coordination option O or C, gives the fixed code. Any other
        ' value goes through getActeTarifDepassement, with the overrun code as second argument.
        If dateSaisieCX >= DateAdd(DateInterval.Year, 17, DateNaissance) Then Return "COE"
        If dateSaisieCX >= DateAdd(DateInterval.Year, 6, DateNaissance) Then
            If specialitecx = 12 Then
                ' With specialty 12, the fixed code also depends on CaisseExecutant 976 (COM) and
                ' medecinTraitant (COG), and is COD otherwise.
                If CDbl(situcps(situec).Fields(12)) = 0 Then Return "COA"
                If CDbl(situcps(situec).Fields(12)) = 1 Or optioncoordination = 1 Then
                    If vbcartecps.CaisseExecutant = 976 Then Return "COM"
                    If medecinTraitant Then Return "COG"
                    Return "COD"
                End If
                If vbcartecps.CaisseExecutant = 976 Then Return getActeTarifDepassement("COM", "COA", dateSaisie)
                If medecinTraitant Then Return getActeTarifDepassement("COG", "COA", dateSaisie)
                Return getActeTarifDepassement("COD", "COA", dateSaisie)
            End If
            If CDbl(situcps(situec).Fields(12)) = 0 Then Return "COA"
            If CDbl(situcps(situec).Fields(12)) = 1 Or optioncoordination = 1 Then Return "COB"
            Return getActeTarifDepassement("COB", "COA", dateSaisie)
        End If
        ' From 25 months to 6 years: COK for specialty 12, COD otherwise, with COA or COG as
        ' overrun codes.
        If dateSaisieCX >= DateAdd(DateInterval.Month, 25, DateNaissance) Then
            If specialitecx = 12 Then
                If CDbl(situcps(situec).Fields(12)) = 0 Then Return "COA"
                If CDbl(situcps(situec).Fields(12)) = 1 Or optioncoordination = 1 Then Return "COK"
                Return getActeTarifDepassement("COK", "COA", dateSaisie)
            End If
            If CDbl(situcps(situec).Fields(12)) = 0 Then Return "COA"
            If CDbl(situcps(situec).Fields(12)) = 1 Or optioncoordination = 1 Then Return "COD"
            Return getActeTarifDepassement("COD", "COG", dateSaisie)
        End If
        ' Ages between 23 and 25 months, and between 8 and 10 months, get COE. Example: a child 24
        ' months old on dateSaisie misses the 25-month test and matches this one.
        If dateSaisieCX >= DateAdd(DateInterval.Month, 23, DateNaissance) Then Return "COE"
        If dateSaisieCX >= DateAdd(DateInterval.Month, 10, DateNaissance) Then
            If specialitecx = 12 Then
                If CDbl(situcps(situec).Fields(12)) = 0 Then Return "COA"
                If CDbl(situcps(situec).Fields(12)) = 1 Or optioncoordination = 1 Then Return "COH"
                Return getActeTarifDepassement("COH", "COJ", dateSaisie)
            End If
            If CDbl(situcps(situec).Fields(12)) = 0 Then Return "COA"
            If CDbl(situcps(situec).Fields(12)) = 1 Or optioncoordination = 1 Then Return "COD"
            Return getActeTarifDepassement("COD", "COG", dateSaisie)
        End If
        If dateSaisieCX >= DateAdd(DateInterval.Month, 8, DateNaissance) Then Return "COE"
        ' From 13 days to 8 months, the choice repeats the 10-to-23-month branch.
        If dateSaisieCX >= DateAdd(DateInterval.Day, 13, DateNaissance) Then
            If specialitecx = 12 Then
                If CDbl(situcps(situec).Fields(12)) = 0 Then Return "COA"
                If CDbl(situcps(situec).Fields(12)) = 1 Or optioncoordination = 1 Then Return "COH"
                Return getActeTarifDepassement("COH", "COJ", dateSaisie)
            End If
            If CDbl(situcps(situec).Fields(12)) = 0 Then Return "COA"
            If CDbl(situcps(situec).Fields(12)) = 1 Or optioncoordination = 1 Then Return "COD"
            Return getActeTarifDepassement("COD", "COG", dateSaisie)
        End If
        ' Under 13 days, and any date not caught above, gives COE.
        If dateSaisieCX < DateAdd(DateInterval.Day, 13, DateNaissance) Then Return "COE"
        Return "COE"
    End Function

    '----------------------------------------------------------------------
    '
    ' Fonction RechercheActe
    ' Renvoie 0 si l'acte n'est pas trouvé
    ' Revoie 1 si l'acte est trouvé avec la bonne ligne
    ' Renvoie 2 s'il est trouvé mais pas avec la bonne ligne
    ' Renvoie 3 s'il est trouvé et que son coefficient est autorisé mais pas la ligne
    ' Renvoie -1 s'il faut remettre l'acte propasable (à la place de la quantité et du coefficient saisi
    ' car l'utilisateur a fait une erreur ) et que le coefficient n est pas autorisé
    '
    '----------------------------------------------------------------------

    Public Function RechercheActe(ByVal posDeb As Short, ByVal posFin As Short, ByRef pActe As String, ByVal iQteMultiplicative As Integer, ByVal iNbreAppelsRecurs As Short, ByRef pActeEquivR As String, ByRef dPrixActeR As Double, ByRef pComplementPrestR As String, ByRef pQualifDepenseR As String, ByVal indicesaisie As Short) As Short

        ' Returns 0 and leaves the output parameters untouched when there is no code or no act
        ' table.
        If pActe = "" Or IsDBNull(pActe) Or SP_Rs Is Nothing Then
            RechercheActe = 0
            Exit Function
        End If

        SP_Rs.MoveFirst()
        SP_Rs.FindFirst("ACTE_SAISI = '" & Replace(pActe, "'", "''") & "'")

        ' No table row: 7-character codes with CCAM handling are checked against CCAM, and other
        ' codes are priced from the reference tariff at the entry's date.
        If SP_Rs.NoMatch Then
            'CCAM
            If Len(pActe) = 7 And gestionCCAM Then

                'Acte déjà saisi dans cette fse
                If CCAMmod.CCAM_ActeExiste(facfse.ident.datfse, pActe) Then
                    'et compatible
                    If CC8(facfse.ident.datfse, pActe) Then
                        pActeEquivR = ""
                        pComplementPrestR = " "
                        pQualifDepenseR = " "
                        dPrixActeR = 0
                        RechercheActe = 1
                        ' CCAM acts return 1 with an empty equivalent and a zero price. Only a
                        ' code reported as not covered gets qualifier N.
                        If CCAMmod.CCAM_Rembourse(pActe) = "Non pris en charge" Then
                            pQualifDepenseR = "N"
                        End If
                    Else
                        pActeEquivR = ""
                        pComplementPrestR = " "
                        pQualifDepenseR = " "
                        dPrixActeR = 0
                        RechercheActe = 1
                    End If
                    Exit Function
                End If
                'Acte existe dans CCAM 
                If CCAMmod.CCAM_ActeExisteHorsReferentiel(pActe) Then
                    pActeEquivR = ""
                    pComplementPrestR = " "
                    pQualifDepenseR = " "
                    dPrixActeR = 0
                    RechercheActe = 1
                    Exit Function
                End If
                'on verifie la date que une fois sur la perte de focus
                If lostFocus Then
                    ' lostFocus is cleared here, so the out-of-cabinet check runs for at most one
                    ' CCAM code per focus loss, and later codes fall through to 0.
                    lostFocus = False
                    'Acte hors cabinet
                    If CCAMmod.CCAM_ActeExiste_HorsCabinet(pActe) Then
                        pActeEquivR = ""
                        pComplementPrestR = " "
                        pQualifDepenseR = " "
                        dPrixActeR = 0
                        RechercheActe = 1
                        Exit Function
                    End If
                End If
            Else
                ' A negative reference tariff means not found (0). Any other value, zero included,
                ' is kept as the price with result 2.
                dPrixActeR = interface_entree_tarifs.getTarifReference(pActe, saisiefse(indicesaisie).datesaisie)
                If dPrixActeR < 0 Then
                    dPrixActeR = 0
                    RechercheActe = 0
                Else
                    RechercheActe = 2
                End If
                Exit Function

            End If
            ' CCAM codes that pass none of the checks above end as not found.
            RechercheActe = 0

        Else
            ' Telemedicine check, done once per focus loss. The list is loaded on first use, and
            ' the row's ACTE is tested in place of the typed code when it is not empty.
            If lostFocus Then
                If listeActesTelemedecine Is Nothing Then
                    listeActesTelemedecine = getListeActesTelemedecine()
                End If
                Dim acteATester As String = pActe
                If fonctionsCommunes.videsinull(SP_Rs.Fields("ACTE")).Length > 0 Then
                    acteATester = SP_Rs.Fields("ACTE").Value
                End If
                If listeActesTelemedecine.Contains(acteATester) Then
                    lostFocus = False
                    interface_librairie.afficheChoixPrescripteur(True)
                End If
            End If

            ' COEF_AUTORISE is False. If ACTE equals ACTE_SAISI, ignoring case, the row is the act
            ' itself and 1 is returned. Otherwise ACTE holds another entry text, which is parsed
            ' in place of the typed code.
            If SP_Rs.Fields("COEF_AUTORISE").Value = False Then
                'si pas d'équivalence au NGAP et quelle n'est pas autorisée
                If SP_Rs.Fields("ACTE").Value = SP_Rs.Fields("ACTE_SAISI").Value Then
                    If IsDBNull(SP_Rs.Fields("ACTE_EQUIV").Value) Then
                        pActeEquivR = ""
                    Else
                        pActeEquivR = SP_Rs.Fields("ACTE_EQUIV").Value
                    End If

                    ' The price is the tariff valid at the entry's date. The last argument flags
                    ' rows whose ACTE_EQUIV differs from ACTE.
                    dPrixActeR = interface_entree_tarifs.tarifactuelselondate(SP_Rs, saisiefse(indicesaisie).datesaisie, videsinull(SP_Rs.Fields("ACTE_EQUIV")) <> videsinull(SP_Rs.Fields("ACTE")))
                    If IsDBNull(SP_Rs.Fields("COMPLEMENT_PREST").Value) Then
                        pComplementPrestR = " "
                    Else
                        pComplementPrestR = SP_Rs.Fields("COMPLEMENT_PREST").Value
                    End If
                    If IsDBNull(SP_Rs.Fields("QUALIF_DEPENSE").Value) Then
                        pQualifDepenseR = " "
                    Else
                        pQualifDepenseR = SP_Rs.Fields("QUALIF_DEPENSE").Value
                    End If

                    RechercheActe = 1
                Else
                    If Not IsDBNull(SP_Rs.Fields("ACTE").Value) Then
                        ' Errors raised by the nested parse carry positions inside the ACTE text.
                        ' The loop below rewrites every span added since iPremErr to the caller's
                        ' posDeb..posFin, so they point at the typed field.
                        Dim iPremErr As Integer = SP_NposErr
                        VerifSaisiePresta(posDeb, posFin, 1, Len(SP_Rs.Fields("ACTE").Value), SP_Rs.Fields("ACTE").Value, iQteMultiplicative, iNbreAppelsRecurs, indicesaisie)
                        For iErr As Integer = iPremErr To SP_NposErr - 1
                            SP_TposErr(iErr).posDeb = posDeb
                            SP_TposErr(iErr).posFin = posFin
                        Next
                    Else
                        ' A row with no ACTE still goes through VerifSaisiePresta, which only
                        ' counts the call and returns at once because SubposFin is 0.
                        VerifSaisiePresta(posDeb, posFin, 1, 0, "", iQteMultiplicative, iNbreAppelsRecurs, indicesaisie)
                    End If
                    ' 3 tells DecompPresta that the expansion recorded the entries, so the typed
                    ' piece is not recorded itself.
                    RechercheActe = 3
                End If
            Else
                ' Coefficient allowed: the outputs are filled from the row and 2 is returned, so
                ' DecompPresta keeps the typed coefficient without marking it.
                If IsDBNull(SP_Rs.Fields("ACTE_EQUIV").Value) Then
                    pActeEquivR = ""
                Else
                    pActeEquivR = SP_Rs.Fields("ACTE_EQUIV").Value

                End If

                dPrixActeR = interface_entree_tarifs.tarifactuelselondate(SP_Rs, saisiefse(indicesaisie).datesaisie, videsinull(SP_Rs.Fields("ACTE_EQUIV")) <> videsinull(SP_Rs.Fields("ACTE")))
                If IsDBNull(SP_Rs.Fields("COMPLEMENT_PREST").Value) Then
                    pComplementPrestR = " "
                Else
                    pComplementPrestR = SP_Rs.Fields("COMPLEMENT_PREST").Value
                End If
                If IsDBNull(SP_Rs.Fields("QUALIF_DEPENSE").Value) Then
                    pQualifDepenseR = " "
                Else
                    pQualifDepenseR = SP_Rs.Fields("QUALIF_DEPENSE").Value
                End If
                RechercheActe = 2
            End If
        End If

    End Function

    '----------------------------------------------------------------------
    '
    ' Fonction RechercheLettreCle
    ' Recherche si l'acte est trouvé dans la table
    '----------------------------------------------------------------------
    Public Function RechercheLettreCle(ByRef pActe As String) As Short

        ' Returns -1 for a known code that may take a coefficient and 0 otherwise. DecompPresta
        ' uses this to decide whether a digit starts the coefficient.
        If pActe = "" Or IsDBNull(pActe) Then
            RechercheLettreCle = 0
            Exit Function
        End If
        ' 2013 : verifier la validite de l'acte si pas de librairie pour CCAM

        If facfse.ident.date_fse_ok = True Then
            ' When the FSE date is valid, a CCAM act at that date counts as found without reading
            ' the table.
            If CCAMmod.CCAM_ActeExiste(facfse.ident.datfse, pActe) Then
                RechercheLettreCle = -1
                Exit Function

            End If
        End If

        SP_Rs.MoveFirst()
        SP_Rs.FindFirst("ACTE_SAISI = '" & Replace(pActe, "'", "''") & "'")

        If SP_Rs.NoMatch = True Then
            RechercheLettreCle = 0
        Else
            If SP_Rs.Fields("COEF_AUTORISE").Value = False Then
                RechercheLettreCle = 0
            Else
                RechercheLettreCle = -1
            End If

        End If

    End Function

    '----------------------------------------------------------------------
    '
    ' Fonction SupprimerDecSais
    '
    ' Supprime toutes les entrées à partir du caractère courant
    ' et retourne la position du caractère suivant validé
    '
    '----------------------------------------------------------------------
    Public Sub SupprimerDecSais(ByRef posDeb As Object)

        Dim ii As Short

        ' With no array yet, one empty slot is created and the count is reset.
        If SP_TdecSais Is Nothing Then
            ReDim SP_TdecSais(0)
            SP_NdecSais = 0
            Exit Sub
        End If

        ' Covers index SP_NdecSais as well, the spare slot left by the growth in DecompPresta.
        For ii = SP_NdecSais To 0 Step -1
            ' Blanked entries get pos 0, which SP_LostFocus_lib skips. The count shrinks only
            ' while the blanked entry is the current last one, and scanning downwards lets a
            ' trailing run shrink it step by step. Example: count 3 with pos 1, 4, 4 and posDeb 4
            ' ends with count 1.
            If SP_TdecSais(ii).pos >= posDeb Then
                SP_TdecSais(ii).pos = 0
                SP_TdecSais(ii).qte = 0
                SP_TdecSais(ii).acte = ""
                SP_TdecSais(ii).coef = ""
                SP_TdecSais(ii).acte_equiv = ""
                SP_TdecSais(ii).prix_acte = 0
                SP_TdecSais(ii).complement_prest = " "
                SP_TdecSais(ii).qualif_depense = " "
                If ii = SP_NdecSais - 1 Then SP_NdecSais = SP_NdecSais - 1
            End If
        Next ii

    End Sub

    '----------------------------------------------------------------------
    '
    ' Procédure PositionnerErreurs
    '
    '----------------------------------------------------------------------
    Public Sub PositionnerErreurs(ByRef debut As Short, ByRef fin As Short)

        ' Appends a span and grows SP_TposErr only past its largest size, as for SP_TdecSais.
        SP_NposErr = SP_NposErr + 1
        If SP_NposErr > SP_NmaxPosErr Then
            ReDim Preserve SP_TposErr(SP_NposErr)
            SP_NmaxPosErr = SP_NposErr
        End If

        SP_TposErr(SP_NposErr - 1).posDeb = debut
        SP_TposErr(SP_NposErr - 1).posFin = fin

        ' SP_NbrErr counts errors still live, while SP_NposErr is the used length of the array.
        ' SupprimerErreurs can make the two differ.
        SP_NbrErr = SP_NbrErr + 1
    End Sub

    '----------------------------------------------------------------------
    '
    ' Fonction SupprimerErreurs
    '
    '----------------------------------------------------------------------
    Public Sub SupprimerErreurs(ByRef posDeb As Short)

        Dim ii As Short

        ' No array yet: both counters are reset.
        If SP_TposErr Is Nothing Then
            SP_NbrErr = 0
            SP_NposErr = 0
            Exit Sub
        End If

        ' Spans starting at or after posDeb are zeroed. SP_NbrErr drops for each one, but
        ' SP_NposErr drops only for a trailing run, as in SupprimerDecSais.
        For ii = SP_NposErr To 0 Step -1
            If SP_TposErr(ii).posDeb >= posDeb Then
                SP_TposErr(ii).posDeb = 0
                SP_TposErr(ii).posFin = 0
                If ii = SP_NposErr - 1 Then SP_NposErr = SP_NposErr - 1
                SP_NbrErr = SP_NbrErr - 1
            End If
        Next ii
    End Sub

End Module
End Namespace
