' Turns the entered invoice into one list of SSV blocks per FSE, feeds each list to the FISISV_SRT
' input-zone routines for a full check, and stores it in the "stockage" table under the FSE
' number. mise_en_forme_fse drives the run. It checks fields, applies forcing flags read as
' parameters, and calls calcul_nombre_fse. Then, for each FSE, it resets the shared fsessv array
' and its last index indfsessv before the line formatters append blocks. mef_1110 and mef_1120 are
' two such formatters: each grows fsessv through ajouteindfsessv and fills the new block in place.
' Module-level counters and 1910 amounts are shared by these routines, and Option Compare Text
' makes every string comparison here ignore case.
Option Compare Text

Imports System.Data.OleDb
Imports DAO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Teleservices
Imports Teleservices.Fisisv32
Imports Teleservices.declare32
Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_generales
Imports Teleservices.StringUtil

Namespace ZenveLio
Partial Public Module ssvfse
    'controleprov indique qu'au moins une ligne est controlee sur un controle bloquant

    Public Function mise_en_forme_fse() As Short
        Dim ret As Short, avert As Boolean
        ' Group counters are cleared and controleprov and controledef are set before
        ' controlechampsfse runs; the group counters are cleared again for each FSE inside the
        ' loop.
        nbgroup18xx = 0
        nbgroup17101720 = 0
        nbgroup1610 = 0
        nbgroup16201630 = 0
        nbgroup2100 = 0
        nb17101720 = 0
        controleprov = False
        controledef = True

        ' Information display is switched off only while controlechampsfse runs, and its earlier
        ' value is put back even when the check then fails.
        avert = vbcartecps.STSaffichageInformation
        vbcartecps.STSaffichageInformation = False
        ret = controlechampsfse()
        vbcartecps.STSaffichageInformation = avert
        ' A negative check result stops the run before any forcing, splitting or storage.
        If ret < 0 Then
            mise_en_forme_fse = -1
            Exit Function
        End If

        ' Each forcing parameter equal to "1" adds its letter through ajouteforcageAMO, in the
        ' order T, N, A, U, W, Z, so several letters can be forced in one run; the message box
        ' appears only when encoursagrement is 1.
        If interface_entree_generale_librairie.LireParametre(bdd, "FORCAGET", "") = "1" Then
            If structures_publiques_generales.encoursagrement = 1 Then
                MsgBox("Forcage facture T")
            End If
            ajouteforcageAMO("T")
        End If

        If interface_entree_generale_librairie.LireParametre(bdd, "FORCAGEN", "") = "1" Then
            If structures_publiques_generales.encoursagrement = 1 Then
                MsgBox("Forcage facture N")
            End If
            ajouteforcageAMO("N")
        End If

        If interface_entree_generale_librairie.LireParametre(bdd, "FORCAGEA", "") = "1" Then
            If structures_publiques_generales.encoursagrement = 1 Then
                MsgBox("Forcage facture A")
            End If
            ajouteforcageAMO("A")
        End If

        If interface_entree_generale_librairie.LireParametre(bdd, "FORCAGEU", "") = "1" Then
            If structures_publiques_generales.encoursagrement = 1 Then
                MsgBox("Forcage facture U")
            End If
            ajouteforcageAMO("U")
        End If

        If interface_entree_generale_librairie.LireParametre(bdd, "FORCAGEW", "") = "1" Then
            If structures_publiques_generales.encoursagrement = 1 Then
                MsgBox("Forcage facture W")
            End If
            ajouteforcageAMO("W")
        End If

        If interface_entree_generale_librairie.LireParametre(bdd, "FORCAGEZ", "") = "1" Then
            If structures_publiques_generales.encoursagrement = 1 Then
                MsgBox("Forcage facture Z")
            End If
            ajouteforcageAMO("Z")
        End If

        ' Rates are computed before the split, and the loop below then runs over nombrefse and
        ' facfse.ident.couvfse.
        Call calculbasetauxremb()
        Call calcul_nombre_fse(True)

        dernieremiseenforme = True

        For indicefse = 1 To nombrefse

            Call creation_stockage_fse()

            Try

                ' -1 marks an empty list, so the first ajouteindfsessv call yields index 0;
                ' shrinking fsessv keeps the previous FSE's blocks from being sent again.
                indfsessv = -1  ' pour pointer sur le premier element

                ReDim fsessv(0)

                mise_en_forme_fse = mise_en_forme_debut_fse(False)
                If mise_en_forme_fse < 0 Then Exit Function

                ' SMG amounts are computed for an SMG invoice, or for an accident invoice under
                ' regime "08"; with text comparison, "o" matches "O" as well.
                If facfse.ident.SMGfse = "O" Or (facfse.ident.acctfse = "O" And facfse.ident.regime_accident_de_travail = "08") Then
                    mise_en_forme_fse = calcul_montants_smg(True)
                End If

                ' The 1910 totals and group counters restart at zero for each FSE, so the
                ' 500-group limit below applies per FSE.
                noprest = 0
                montantf1910 = 0
                montantr1910 = 0
                montanta1910 = 0
                montantc1910 = 0
                montanttf1910 = 0

                cumulforfaitdentaire = 0

                nbgroup1610 = 0
                nbgroup18xx = 0
                nbgroup16201630 = 0
                nbgroup17101720 = 0
                nbgroup2100 = 0

                For indfse1 = 0 To MAX_LIGNES

                    ' Only input lines whose ald and situation match the current FSE's coverage
                    ' are formatted into it.
                    If saisiefse(indfse1).couvertureligne.ald = facfse.ident.couvfse(indicefse).ald And saisiefse(indfse1).couvertureligne.situation = facfse.ident.couvfse(indicefse).situation Then

                        wdenombrement = 0
                        wnombrez080 = 0
                        wmontZ1Z2 = 0
                        wcoefz1z2 = 0
                        wqteZ080 = 0
                        wmontZ080 = 0

                        If saisiefse(indfse1).prestasaisie <> "" Then
                            ' prestfac holds indices into facfse.prest, and the scan stops at the
                            ' first index whose act is empty.
                            For indfse2 = 0 To MAX_LIGNES
                                If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "" Then
                                    Exit For
                                End If
                                If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed <> "" Then
                                    Dim isComplementaireOuSecondaire As Boolean = estActeSecondaireOuComplementaire(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed, _
                                                                                                                    facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM)
                                    ' An act joins this FSE when its soumisparcours value matches
                                    ' the coverage's, or when estActeSecondaireOuComplementaire
                                    ' returns True, whatever that flag says.
                                    If (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).soumisparcours = facfse.ident.couvfse(indicefse).soumisparcours _
                                        Or isComplementaireOuSecondaire) And saisiefse(indfse1).couvertureligne.ald = _
                                        facfse.ident.couvfse(indicefse).ald And saisiefse(indfse1).couvertureligne.situation = facfse.ident.couvfse(indicefse).situation Then
                                        ' CCAM and NGAP acts have separate line formatters, and
                                        ' both are followed by the IDIK2 line; any negative result
                                        ' leaves with that value.
                                        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM Then
                                            mise_en_forme_fse = mise_en_forme_ligne_fse_CCAM(False)
                                            If mise_en_forme_fse < 0 Then Exit Function
                                        Else
                                            mise_en_forme_fse = mise_en_forme_ligne_fse_NGAP(False)
                                            If mise_en_forme_fse < 0 Then Exit Function
                                        End If

                                        mise_en_forme_fse = mise_en_forme_ligne_fse_IDIK2(False)
                                        If mise_en_forme_fse < 0 Then Exit Function

                                    End If
                                End If


                            Next indfse2
                            ' This rounds up to groups of five: nb17101720 = 7 gives Int(11 / 5) =
                            ' 2, 5 gives 1, and 0 gives 0.
                            nbgroup17101720 = nbgroup17101720 + Int((nb17101720 + 4) / 5)
                        End If
                    End If

                Next indfse1


                ' SMG lines follow the act lines. An SMG invoice gets the R and the NR line, each
                ' only when flagged and filled. A non-SMG accident invoice under regime "08" gets
                ' only the R line.
                If facfse.ident.SMGfse = "O" Then

                    If facfse.ident.SMGSDR And facfse.prestSMGR.presta_Renamed <> "" Then
                        mise_en_forme_fse = mise_en_forme_ligne_fse_SMG(False, facfse.ident.SMGDATR, facfse.prestSMGR)
                        If mise_en_forme_fse < 0 Then Exit Function
                    End If
                    If facfse.ident.SMGSDNR And facfse.prestSMGNR.presta_Renamed <> "" Then
                        mise_en_forme_fse = mise_en_forme_ligne_fse_SMG(False, facfse.ident.SMGDATNR, facfse.prestSMGNR)
                        If mise_en_forme_fse < 0 Then Exit Function
                    End If

                End If

                If facfse.ident.SMGfse <> "O" And facfse.ident.acctfse = "O" And facfse.ident.regime_accident_de_travail = "08" Then
                    If facfse.ident.SMGSDR And facfse.prestSMGR.presta_Renamed <> "" Then
                        mise_en_forme_fse = mise_en_forme_ligne_fse_SMG(False, facfse.ident.SMGDATR, facfse.prestSMGR)
                        If mise_en_forme_fse < 0 Then Exit Function
                    End If
                End If

                ' totalcompfac becomes the TF amount used by mef_1910 for the 1910 block.
                montanttf1910 = totalcompfac

                mise_en_forme_fse = mef_1910()
                If mise_en_forme_fse < 0 Then Exit Function

                ' A sum above 500 groups rejects the FSE; for example, 300 + 150 + 60 = 510 fails,
                ' while exactly 500 passes.
                If nbgroup1610 + nbgroup18xx + nbgroup16201630 + nbgroup17101720 + nbgroup2100 > 500 Then
                    Log(" Trop de données dans la FSE")
                    MsgBox(" Trop de données dans la FSE")
                    mise_en_forme_fse = -1
                    Exit Function
                End If

                ' The blocks go in order into a fresh input zone, and only the result of
                ' ControleComplet below decides success.
                vbcartecps.ret = FISISV_SRT_CommencerZoneEntree()
                For i = 0 To indfsessv
                    If Not fsessv(i).FieldsCount = 16 Then
                        vbcartecps.ret = FISISV_SRT_CompleterZoneEntree(SSVBloc2Buffer(fsessv(i)), Len(SSVBloc2Buffer(fsessv(i))))
                    Else
                        vbcartecps.ret = FISISV_SRT_CompleterZoneEntree(SSVBloc2Buffer(fsessv(i)), Len(SSVBloc2Buffer(fsessv(i))))
                    End If
                Next i


                ' A one-field 3500 block carrying the paying centre is added to the zone but not
                ' to fsessv, so it is not stored. It holds 971 when tarifOM is 1 in the general
                ' section of tcecini; otherwise it holds CaisseExecutant padded to three digits,
                ' so 12 gives "012".
                Dim bloc3500esc As Structures_publiques_services.SSVBloc
                ReDim bloc3500esc.Fields(0)
                bloc3500esc.FieldsCount = 1
                bloc3500esc.Type = 3500
                ' "tarifOM" bascule le code tarif
                Dim isTarifOM As Boolean = GetPrivateProfileint("general", "tarifOM", 0, tcecini) = 1
                If isTarifOM Then
                    bloc3500esc.Fields(0) = CStr(971)
                Else
                    bloc3500esc.Fields(0) = vbcartecps.CaisseExecutant.ToString("000") 'centre de paiement cumul des TF du financeur
                End If
                vbcartecps.ret = FISISV_SRT_CompleterZoneEntree(SSVBloc2Buffer(bloc3500esc), Len(SSVBloc2Buffer(bloc3500esc)))


                ' Any nonzero code from the full check goes to TrapSSVError and ends the run with
                ' -1, before Stocker has run for this FSE.
                vbcartecps.ret = FISISV_SRT_ControleComplet()
                If vbcartecps.ret Then
                    Log("Erreur controle complet FSE CCAM " & vbcartecps.ret)
                    TrapSSVError(vbcartecps.ret, -1, "")
                    Return -1
                End If

                ' For SMG invoices the zone is filled again after the check with the same blocks
                ' and 3500 block, and no second check follows.
                If facfse.ident.SMGfse = "O" Then
                    vbcartecps.ret = FISISV_SRT_CommencerZoneEntree()
                    For i = 0 To indfsessv
                        vbcartecps.ret = FISISV_SRT_CompleterZoneEntree(SSVBloc2Buffer(fsessv(i)), Len(SSVBloc2Buffer(fsessv(i))))
                    Next i
                    ReDim bloc3500esc.Fields(0)
                    bloc3500esc.FieldsCount = 1
                    bloc3500esc.Type = 3500
                    ' "tarifOM" bascule le code tarif
                    If GetPrivateProfileint("general", "tarifOM", 0, tcecini) = 1 Then
                        bloc3500esc.Fields(0) = CStr(971)
                    Else
                        bloc3500esc.Fields(0) = vbcartecps.CaisseExecutant.ToString("000") 'centre de paiement cumul des TF du financeur
                    End If
                    vbcartecps.ret = FISISV_SRT_CompleterZoneEntree(SSVBloc2Buffer(bloc3500esc), Len(SSVBloc2Buffer(bloc3500esc)))
                End If

                ' An empty type 0 block is appended after the last block, and then the whole array
                ' is stored under this FSE's number.
                indfsessv = ajouteindfsessv(indfsessv)
                ReDim fsessv(indfsessv).Fields(0)
                fsessv(indfsessv).FieldsCount = 0
                fsessv(indfsessv).Type = 0
                If Not Stocker(bdd, "stockage", facfse.ident.nofse(indicefse), fsessv) Then
                    Cursor.Current = Cursors.Default
                    Log("Erreur stockage")
                    MsgBox("Erreur stockage")
                    mise_en_forme_fse = -1
                    Exit Function
                End If
            Catch ex As Exception

                ' An exception removes anything stored under the current FSE number and ends the
                ' run with -1; FSEs stored earlier in the loop remain stored.
                Dim info As String = "Erreur lors de la mise en forme de la feuille de soins." & vbLf & vbCr & "Le nombre d'actes est peut-être trop important !"
                info &= vbCrLf & ex.Message & vbCrLf & ex.StackTrace
                Log(info)
                MsgBox(info)
                Dim retsuppr As Integer = SupprimerStockage(bdd, "stockage", facfse.ident.nofse(indicefse))
                Return -1


            End Try
        Next

        ' 1 is reached only after every FSE has passed its check and been stored.
        mise_en_forme_fse = 1

    End Function

    ''' <summary>
    ''' Appends a six-field 1110 block. It holds the FSE number padded to nine digits (42 gives
    ''' "000000042"), natop, and the FSE date as yyyyMMdd followed by "0000". Next comes the first
    ''' character of the current situation's first field, or "0" when that situation has no fields,
    ''' then two empty fields. With no declared type, it returns 1 as a boxed Short.
    ''' </summary>
    Public Function mef_1110()

        indfsessv = ajouteindfsessv(indfsessv)
        ReDim fsessv(indfsessv).Fields(5)
        fsessv(indfsessv).FieldsCount = 6
        fsessv(indfsessv).Type = 1110
        fsessv(indfsessv).Fields(0) = facfse.ident.nofse(indicefse).ToString("000000000")
        fsessv(indfsessv).Fields(1) = facfse.ident.natop
        fsessv(indfsessv).Fields(2) = facfse.ident.datfse.ToString("yyyyMMdd") & "0000"
        If Not situcps(situec).Fields Is Nothing Then
            fsessv(indfsessv).Fields(3) = Chr(Asc(situcps(situec).Fields(0)))
        Else
            fsessv(indfsessv).Fields(3) = "0"
        End If


        fsessv(indfsessv).Fields(4) = ""
        fsessv(indfsessv).Fields(5) = ""

        mef_1110 = CShort(1)

    End Function

    ''' <summary>
    ''' Appends a 1120 block built from the current card situation and card block 1, and returns 1
    ''' as a boxed Short.
    ''' </summary>
    Public Function mef_1120()

        Dim codeoga As String
        Dim typeoga As String
        Dim ual As Boolean

        indfsessv = ajouteindfsessv(indfsessv)
        ReDim fsessv(indfsessv).Fields(17)
        ' FieldsCount is 17, so only fields 0 to 16 are filled.
        fsessv(indfsessv).FieldsCount = 17
        fsessv(indfsessv).Type = 1120

        ' In replacement mode the replaced practitioner's identifier, key and names are used.
        ' Otherwise the identifier and key come from the situation, and the names come from card
        ' block 1 after ucasejc.
        If moderemplacement = 1 Then
            fsessv(indfsessv).Fields(0) = identremplace
            fsessv(indfsessv).Fields(1) = cleidentremplace
            fsessv(indfsessv).Fields(2) = nomremplace
            fsessv(indfsessv).Fields(3) = prenomremplace
        Else
            fsessv(indfsessv).Fields(0) = situcps(situec).Fields(8)
            fsessv(indfsessv).Fields(1) = situcps(situec).Fields(9)
            fsessv(indfsessv).Fields(2) = ucasejc(bloc1cps.Fields(5))
            fsessv(indfsessv).Fields(3) = ucasejc(bloc1cps.Fields(6))
        End If

        fsessv(indfsessv).Fields(4) = situcps(situec).Fields(12)
        ' The code in situation field 13 is turned into an integer and padded, so "4" gives "04".
        fsessv(indfsessv).Fields(5) = CType(situcps(situec).Fields(13), Int32).ToString("00")
        fsessv(indfsessv).Fields(6) = situcps(situec).Fields(14)
        fsessv(indfsessv).Fields(7) = situcps(situec).Fields(15)
        fsessv(indfsessv).Fields(8) = situcps(situec).Fields(16)
        fsessv(indfsessv).Fields(9) = situcps(situec).Fields(17)
        fsessv(indfsessv).Fields(10) = situcps(situec).Fields(18)

        ' Situation field 1 set to "01" or "1" gives "S"; any other value gives "L".
        If situcps(situec).Fields(1) = "01" Or situcps(situec).Fields(1) = "1" Then
            fsessv(indfsessv).Fields(11) = "S"
        Else
            fsessv(indfsessv).Fields(11) = "L"
        End If


        ' Only when block 1 field 1 is "6" or "8" are the first ten characters of field 2 and the
        ' first character of field 3 sent; otherwise both are empty.
        If bloc1cps.Fields(1) = "6" Or bloc1cps.Fields(1) = "8" Then
            fsessv(indfsessv).Fields(12) = Left(bloc1cps.Fields(2), 10)
            fsessv(indfsessv).Fields(13) = Mid(bloc1cps.Fields(3), 1, 1)
        Else
            fsessv(indfsessv).Fields(12) = ""
            fsessv(indfsessv).Fields(13) = ""
        End If

        typeoga = ""

        ' The string code is compared with integers, so it is converted to a number first; "24"
        ' and "024" both give AM.
        Select Case situcps(situec).Fields(13)
            Case 24, 86, 26, 27, 28, 29
                typeoga = "AM"
            Case Else
                typeoga = "PR"
        End Select

        fsessv(indfsessv).Fields(14) = typeoga

        codeoga = fsessv(indfsessv).Fields(0)
        ' ual is true when the third character of field 0 is "0"; for example, "AB0123" gives
        ' true.
        ual = IIf(Mid(codeoga, 3, 1) = "0", True, False)

        fsessv(indfsessv).Fields(15) = IIf(ual, "O", "N")
        ' When ual is true, field 16 is "CS" whatever the code. Otherwise code 24 or 86 gives IF,
        ' 26 gives MK, 27 gives PE, 28 gives OO, 29 gives OY, and any other code gives ER.
        If ual Then
            fsessv(indfsessv).Fields(16) = "CS"
        ElseIf situcps(situec).Fields(13) = 24 Or situcps(situec).Fields(13) = 86 Then
            fsessv(indfsessv).Fields(16) = "IF"
        ElseIf situcps(situec).Fields(13) = 26 Then
            fsessv(indfsessv).Fields(16) = "MK"
        ElseIf situcps(situec).Fields(13) = 27 Then
            fsessv(indfsessv).Fields(16) = "PE"
        ElseIf situcps(situec).Fields(13) = 28 Then
            fsessv(indfsessv).Fields(16) = "OO"
        ElseIf situcps(situec).Fields(13) = 29 Then
            fsessv(indfsessv).Fields(16) = "OY"
        Else
            fsessv(indfsessv).Fields(16) = "ER"
        End If

        mef_1120 = CShort(1)

    End Function

End Module
End Namespace
