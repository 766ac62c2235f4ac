' Computes the supplementary amounts for an invoice held in the shared facfse structure and can
' spread them back over its lines. calcul_montants_smg first resets state through initprestaSMG.
' It then walks each dated entry of saisiefse and the facfse.prest lines it references, splitting
' them by qualifdep into reimbursed and non-reimbursed totals, and caps them against
' facfse.ident.mttotsmg to fill the synthetic lines prestSMGR and prestSMGNR. When asked, a second
' walk of the same lines hands out those amounts through SMG_montant_paye_R and
' SMG_montant_paye_NR, which consume a running remainder passed by reference. Option Compare Text
' makes every string comparison here, such as against "N", "O" or "SGS", case-insensitive.
Option Compare Text
Imports ZenveLio.accesbd32
Imports ZenveLio.Strfse
Imports ZenveLio.ssvfse

Namespace ZenveLio
Module mSMG
    ''' <summary>
    ''' Holds the reimbursable base total from the last calcul_montants_smg run, extra prestaauto
    ''' bases included; it is reset to 0 at the start of each run.
    ''' </summary>
    Public montamosmg As Double
    ''' <summary>
    ''' Gives a reimbursed line its share while eating into restearepartir with the line's
    ''' unreimbursed part (mtpaye - baseremb). Example: mtpaye 50, baseremb 30, remainder 25: 20
    ''' &lt; 25, so it returns 30 and leaves 5; a next line with mtpaye 40 and baseremb 30 then gets
    ''' 40 - 5 = 35, and the remainder becomes 0.
    ''' </summary>
    Public Function SMG_montant_paye_R(ByVal mtpaye As Double, ByVal baseremb As Double, ByRef restearepartir As Double) As Double
        If mtpaye - baseremb < restearepartir Then
            SMG_montant_paye_R = baseremb
            restearepartir = restearepartir - (mtpaye - baseremb)
        Else
            SMG_montant_paye_R = mtpaye - restearepartir
            restearepartir = 0
        End If
    End Function
    ''' <summary>
    ''' Takes as much of the remainder as the line's paid amount allows. Example: with a remainder
    ''' of 50, a line of 20 returns 20 and leaves 30; a following line of 40 returns 30 and leaves
    ''' 0.
    ''' </summary>
    Public Function SMG_montant_paye_NR(ByVal mtpaye As Double, ByRef restearepartir As Double) As Double
        If mtpaye < restearepartir Then
            SMG_montant_paye_NR = mtpaye
            restearepartir = restearepartir - mtpaye
        Else
            SMG_montant_paye_NR = restearepartir
            restearepartir = 0
        End If
    End Function
    ''' <summary>
    ''' Returns False when the code has no prestadiv row, otherwise the first matching row's sdsmg
    ''' converted to Boolean. Quotes are doubled so a code containing an apostrophe still forms
    ''' valid SQL.
    ''' </summary>
    Public Function SMGprestaforcegeneration(ByRef presta As String) As Boolean
        Dim req As String
        Dim RS As DAO.Recordset
        req = "select sdsmg from prestadiv where codeprestation='" & Replace(presta, "'", "''") & "'"
        RS = bdd.OpenRecordset(req, DAO.RecordsetTypeEnum.dbOpenSnapshot, DAO.RecordsetOptionEnum.dbSeeChanges)
        If RS.EOF And RS.BOF Then
            SMGprestaforcegeneration = False
        Else
            SMGprestaforcegeneration = CBool(RS.Fields("SDSMG").Value)
        End If
        RS.Close()
        RS = Nothing
    End Function
    ''' <summary>
    ''' Always returns 1. Results are written into facfse: the synthetic lines prestSMGR and
    ''' prestSMGNR, the SMG flags and latest dates in facfse.ident, and, when avecmodiffacture is
    ''' True, SMGRMT and rsmg on each line.
    ''' </summary>
    Function calcul_montants_smg(ByVal avecmodiffacture As Boolean) As Short
        montamosmg = 0
        Dim baseremb As Double
        Dim montantpaye As Double
        Dim montantNR, montantR As Double
        Dim mtreste As Double
        Dim reste As Double
        Dim mtSMGRdisp As Double = 0
        Dim mtpresta As Double = 0
        Dim mtNRdispo As Double = 0
        Dim avecpriseAMO As Boolean
        mtreste = 0
        baseremb = 0
        montantpaye = 0
        ' Must run first: it clears flags and per-line shares left by an earlier run and sets
        ' SMGSGSU to True so the loop below can clear it.
        Call initprestaSMG()
        For indfse1 = 0 To MAX_LIGNES
            ' Entries are packed, so the first blank prestasaisie ends the list; undated entries
            ' are skipped without ending it.
            If saisiefse(indfse1).prestasaisie = "" Then Exit For
            If IsDate(saisiefse(indfse1).datesaisie) Then
                For indfse2 = 0 To MAX_LIGNES
                    If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "" Then Exit For
                    If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed <> "" Then
                        ' SMGSGSU therefore stays True only if every linked line is "SGS", and in
                        ' that case no synthetic line is produced.
                        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed <> "SGS" Then
                            facfse.ident.SMGSGSU = False
                        End If

                        ' A qualifdep of "N" marks a non-reimbursed line; any other value counts
                        ' as reimbursed.
                        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).qualifdep = "N" Then
                            facfse.ident.SMGSDNR = True
                            If SMGprestaforcegeneration(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed) Then
                                If Not facfse.ident.SMGFNR Then
                                    facfse.ident.SMGFNR = True
                                End If
                            End If
                            ' Keeps the latest non-reimbursed entry date seen so far.
                            If DateDiff(Microsoft.VisualBasic.DateInterval.Day, facfse.ident.SMGDATNR, CDate(saisiefse(indfse1).datesaisie)) > 0 Then
                                facfse.ident.SMGDATNR = CDate(saisiefse(indfse1).datesaisie)
                            End If

                            mtpresta = mtpresta + facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye
                        Else
                            facfse.ident.SMGSDR = True
                            If SMGprestaforcegeneration(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed) Then
                                If Not facfse.ident.SMGFR Then
                                    facfse.ident.SMGFR = True
                                End If
                            End If
                            ' For reimbursed lines, baseremb feeds the reimbursable total, and the
                            ' paid amount above that base feeds mtNRdispo.
                            mtSMGRdisp = mtSMGRdisp + facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb
                            mtNRdispo = mtNRdispo + facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye - facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb
                            If DateDiff(Microsoft.VisualBasic.DateInterval.Day, facfse.ident.SMGDATR, CDate(saisiefse(indfse1).datesaisie)) > 0 Then
                                facfse.ident.SMGDATR = CDate(saisiefse(indfse1).datesaisie)
                            End If
                        End If
                        montantpaye = montantpaye + facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye
                        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM Then
                        Else

                        End If
                        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto Is Nothing Then
                        Else
                            ' Linked automatic entries add their bases to the reimbursable total;
                            ' index 0 is not read.
                            If UBound(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto) > 0 Then
                                For i2 As Short = 1 To UBound(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto)
                                    mtSMGRdisp = mtSMGRdisp + facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto(i2).baseremb
                                Next
                            End If
                        End If
                    End If
                Next indfse2
            End If
        Next indfse1

        ' baseremb becomes the smaller of the ceiling mttotsmg and the total paid.
        If facfse.ident.mttotsmg > montantpaye Then
            baseremb = montantpaye
        Else
            baseremb = facfse.ident.mttotsmg
        End If
        montamosmg = mtSMGRdisp
        mtreste = baseremb - mtSMGRdisp
        ' A synthetic line is considered when the capped base exceeds the reimbursable total or a
        ' code forces generation, and never when every line is "SGS".
        avecpriseAMO = ((mtreste > 0 Or facfse.ident.SMGFNR Or facfse.ident.SMGFR) And Not facfse.ident.SMGSGSU)
        facfse.prestSMGR.presta_Renamed = ""
        facfse.prestSMGNR.presta_Renamed = ""
        ' With SMGfse "O" the reimbursed synthetic line is coded "DAP"; otherwise it is coded
        ' "DAT" below, with the same amount rule.
        If avecpriseAMO And facfse.ident.SMGfse = "O" Then
            If facfse.ident.SMGSDR Then
                If facfse.ident.SMGFR Or facfse.ident.mttotsmg > mtSMGRdisp Then
                    facfse.prestSMGR.presta_Renamed = "DAP"
                    facfse.prestSMGR.tauxremb = 100
                    ' Example: mttotsmg 100, mtSMGRdisp 60, mtNRdispo 20 and mtpresta 10 give 90 <
                    ' 100, so the line gets 30; with mttotsmg 80 it gets 80 - 60 = 20. The zero
                    ' branch is reached only when a forced code allowed mttotsmg to fall below
                    ' mtSMGRdisp.
                    If facfse.ident.mttotsmg >= mtSMGRdisp Then
                        If mtNRdispo + mtpresta + mtSMGRdisp < facfse.ident.mttotsmg Then
                            facfse.prestSMGR.montantpaye = mtNRdispo + mtpresta
                            facfse.prestSMGR.baseremb = mtNRdispo + mtpresta
                        Else
                            facfse.prestSMGR.montantpaye = facfse.ident.mttotsmg - mtSMGRdisp
                            facfse.prestSMGR.baseremb = facfse.ident.mttotsmg - mtSMGRdisp
                        End If
                    Else
                        facfse.prestSMGR.montantpaye = 0
                        facfse.prestSMGR.baseremb = 0
                    End If
                    facfse.prestSMGR.prixunitaire = facfse.prestSMGR.montantpaye
                    facfse.prestSMGR.baserembthAMO = facfse.prestSMGR.baseremb
                    ' montantR is the amount later spread over reimbursed lines, and it stays 0
                    ' when no such line is built.
                    montantR = facfse.prestSMGR.montantpaye
                End If
            End If
        End If
        If avecpriseAMO And facfse.ident.SMGfse <> "O" Then
            If facfse.ident.SMGSDR Then
                ' The tolerance stops a floating-point rounding difference between equal totals
                ' from creating a "DAT" line unless generation is forced.
                Dim epsilon As Double = 0.000001
                If facfse.ident.SMGFR Or facfse.ident.mttotsmg > mtSMGRdisp + epsilon Then
                    facfse.prestSMGR.presta_Renamed = "DAT"
                    facfse.prestSMGR.tauxremb = 100
                    If facfse.ident.mttotsmg >= mtSMGRdisp Then
                        If mtNRdispo + mtpresta + mtSMGRdisp < facfse.ident.mttotsmg Then
                            facfse.prestSMGR.montantpaye = mtNRdispo + mtpresta
                            facfse.prestSMGR.baseremb = mtNRdispo + mtpresta
                        Else
                            facfse.prestSMGR.montantpaye = facfse.ident.mttotsmg - mtSMGRdisp
                            facfse.prestSMGR.baseremb = facfse.ident.mttotsmg - mtSMGRdisp
                        End If
                    Else
                        facfse.prestSMGR.montantpaye = 0
                        facfse.prestSMGR.baseremb = 0
                    End If
                    facfse.prestSMGR.prixunitaire = facfse.prestSMGR.montantpaye
                    facfse.prestSMGR.baserembthAMO = facfse.prestSMGR.baseremb
                    montantR = facfse.prestSMGR.montantpaye
                End If
            End If
        End If

        ' The non-reimbursed "SGA" line is built only when SMGfse is "O"; otherwise reste stays 0
        ' and non-reimbursed lines get no share.
        If avecpriseAMO And facfse.ident.SMGfse = "O" Then
            If facfse.ident.SMGSDNR Then
                If facfse.ident.SMGFNR Or facfse.ident.mttotsmg > mtSMGRdisp + montantNR Then
                    facfse.prestSMGNR.presta_Renamed = "SGA"
                    facfse.prestSMGNR.tauxremb = 100

                    ' When a reimbursed synthetic line also applies, "SGA" carries no amount, and
                    ' reste is the excess of all available amounts over mttotsmg. Example: 60 + 10
                    ' + 20 = 90 against 80 gives 10.
                    If facfse.ident.SMGSDR Then
                        facfse.prestSMGNR.montantpaye = 0
                        facfse.prestSMGNR.baseremb = 0
                        facfse.prestSMGNR.prixunitaire = 0

                        If mtSMGRdisp + mtpresta + mtNRdispo < facfse.ident.mttotsmg Then
                            reste = 0
                        Else
                            reste = mtSMGRdisp + mtpresta + mtNRdispo - facfse.ident.mttotsmg
                        End If
                    Else
                        ' Without reimbursed lines, the SGA amount is mttotsmg less montantNR,
                        ' floored at 0, and reste is the part of mtpresta that it does not cover.
                        If facfse.ident.mttotsmg >= montantNR Then
                            facfse.prestSMGNR.montantpaye = facfse.ident.mttotsmg - montantNR
                        Else
                            facfse.prestSMGNR.montantpaye = 0
                        End If
                        facfse.prestSMGNR.prixunitaire = facfse.prestSMGNR.montantpaye
                        facfse.prestSMGNR.baseremb = facfse.prestSMGNR.prixunitaire
                        reste = mtpresta - facfse.prestSMGNR.montantpaye

                    End If
                    facfse.prestSMGNR.baserembthAMO = facfse.prestSMGNR.baseremb


                End If
            End If
        End If

        ' Second pass over the same lines in the same order. The running remainders montantR and
        ' reste are consumed line by line, so earlier lines are served first.
        If avecmodiffacture Then
            If facfse.ident.mttotsmg > 0 Then
                For indfse1 = 0 To MAX_LIGNES
                    If saisiefse(indfse1).prestasaisie = "" Then Exit For
                    If IsDate(saisiefse(indfse1).datesaisie) Then
                        For indfse2 = 0 To MAX_LIGNES
                            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "" Then Exit For
                            'recherche des actes liés
                            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed <> "" Then
                                If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).qualifdep <> "N" Then
                                    ' Once montantR reaches 0, the remaining reimbursed lines keep
                                    ' the SMGRMT of 0 and the rsmg of False set by initprestaSMG.
                                    If montantR > 0 Then
                                        facfse.prest(saisiefse(indfse1).prestfac(indfse2)).SMGRMT = SMG_montant_paye_R(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye, facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb, montantR)
                                        facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rsmg = True
                                    End If
                                Else
                                    If reste > 0 Then
                                        facfse.prest(saisiefse(indfse1).prestfac(indfse2)).SMGRMT = SMG_montant_paye_NR(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye, reste)
                                        facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rsmg = True
                                    Else
                                        ' With both synthetic lines present, reste can only be 0
                                        ' here, so the line is flagged with a zero share.
                                        If facfse.prestSMGNR.presta_Renamed <> "" And facfse.prestSMGR.presta_Renamed <> "" Then
                                            facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rsmg = True
                                            facfse.prest(saisiefse(indfse1).prestfac(indfse2)).SMGRMT = reste
                                        End If
                                    End If

                                End If
                            End If
                        Next indfse2
                    End If
                Next indfse1
            End If
        End If
        calcul_montants_smg = 1
    End Function
    Sub initprestaSMG()
        ' Date.FromOADate(0) is the starting point that the latest-date checks in
        ' calcul_montants_smg overwrite.
        facfse.ident.SMGDATNR = Date.FromOADate(0)
        facfse.ident.SMGDATR = Date.FromOADate(0)
        facfse.ident.SMGSDNR = False
        facfse.ident.SMGSDR = False
        facfse.ident.SMGSGSU = True
        facfse.ident.SMGFR = False
        facfse.ident.SMGFNR = False
        facfse.prestSMGNR.presta_Renamed = ""
        facfse.prestSMGNR.montantpaye = 0
        facfse.prestSMGNR.baseremb = 0
        facfse.prestSMGNR.prixunitaire = 0
        facfse.prestSMGNR.tauxremb = 0

        facfse.prestSMGR.presta_Renamed = ""
        facfse.prestSMGR.montantpaye = 0
        facfse.prestSMGR.baseremb = 0
        facfse.prestSMGR.prixunitaire = 0
        facfse.prestSMGR.tauxremb = 0
        ' Walks the entries and stops the same way calcul_montants_smg does, clearing each linked
        ' line's share and flag; unlike that method, it also clears undated entries.
        For indice1 As Integer = 0 To MAX_LIGNES
            If saisiefse(indice1).prestasaisie = "" Then Exit For
            For indice2 As Integer = 0 To MAX_LIGNES
                If facfse.prest(saisiefse(indice1).prestfac(indice2)).presta_Renamed = "" Then Exit For
                'recherche des actes liés
                If facfse.prest(saisiefse(indice1).prestfac(indice2)).presta_Renamed <> "" Then
                    facfse.prest(saisiefse(indice1).prestfac(indice2)).SMGRMT = 0
                    facfse.prest(saisiefse(indice1).prestfac(indice2)).rsmg = False
                End If
            Next indice2
        Next indice1
    End Sub

End Module
End Namespace
