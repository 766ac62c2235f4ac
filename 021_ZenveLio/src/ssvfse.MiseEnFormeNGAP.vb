' Formats individual billing lines of an fse into output records while keeping module-level
' running totals. mise_en_forme_ligne_fse_NGAP reads the line picked by indfse1 and indfse2 and
' adds its amounts to the 1910 totals. It then folds repeated Z lines into shared counters and
' calls a fixed chain of mef_ routines; the first negative result stops the line and is returned,
' and annex prestaauto entries are formatted afterwards. The grouping counters, noprest and
' corr_prest live in the module, so they must start at zero for an invoice and lines must be
' visited in ascending index order. mise_en_forme_ligne_fse_SMG formats a line passed in directly,
' and getCategorieMedicaleCCAM looks up a CCAM category. Option Compare Text makes every string =
' and <> below case-insensitive, so "ik12" is treated like "IK12".
Option Compare Text

Imports Teleservices

Namespace ZenveLio
Partial Public Module ssvfse


    ''' <summary>
    ''' Returns 1 once the line and its annex entries are formatted, or the first negative code from
    ''' a mef_ or prestaauto call. ID, IF* and IK* codes are handed to mise_en_forme_ligne_fse_IDIK
    ''' instead. modeCalculSTS is passed on to mef_1610 and mef_3710.
    ''' </summary>
    Public Function mise_en_forme_ligne_fse_NGAP(ByRef modeCalculSTS As Boolean) As Short
        Dim lprestanongap As String
        Dim codeext As Short, i As Short, j As Short, k As Short, lib_dent(50) As String

        ' When rsmg is set, the billed total takes SMGRMT rather than montantpaye; every amount is
        ' rounded by arrondi1 before it is added.
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rsmg Then         '' cfr.9412 afficher le montant du soins
            montantf1910 = montantf1910 + arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).SMGRMT)
        Else
            montantf1910 = montantf1910 + arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye)
        End If
        montantr1910 = montantr1910 + arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembamo)
        ' montanta1910 is recomputed from the running totals rather than accumulated, so it equals
        ' billed minus reimbursed so far; for example f=50.00 and r=35.00 give 15.00.
        montanta1910 = montantf1910 - montantr1910
        ' The complementary total only grows when tpcomp is "O" or either DRE flag is set.
        If facfse.ident.tpcomp = "O" Or facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Then montantc1910 = montantc1910 + arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembcomp)
        codeext = 0
        lprestanongap = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed
        ' Only codes outside the IK prefix and the listed IF/ID codes count as ordinary prestation
        ' lines; the others get no number and skip all the mef_ calls below.
        If Left(lprestanongap, 2) <> "IK" And lprestanongap <> "IF" And lprestanongap <> "IFA" And lprestanongap <> "IFN" And lprestanongap <> "IFO" And lprestanongap <> "IFP" And lprestanongap <> "IFR" And lprestanongap <> "IFS" And lprestanongap <> "ID" Then

            ' noprest numbers the output lines, and corr_prest maps each number back to its
            ' (indfse1, indfse2) input position.
            noprest = noprest + 1
            corr_prest(1, noprest) = indfse1
            corr_prest(2, noprest) = indfse2

            If lprestanongap = "HN" Then facfse.prest(saisiefse(indfse1).prestfac(indfse2)).qualifdep = "N"

            '-------------------------------- traitement Z1 et Z2  02/07/1999

            If lprestanongap = "Z" And (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient = 1.0 Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient = 2.0) Then
                If wdenombrement = 0 Then
                    For i = indfse2 + 1 To MAX_LIGNES
                        If facfse.prest(saisiefse(indfse1).prestfac(i)).presta_Renamed = "" Then
                            Exit For
                        End If
                        If facfse.prest(saisiefse(indfse1).prestfac(i)).presta_Renamed = "Z" And (facfse.prest(saisiefse(indfse1).prestfac(i)).coefficient = 1.0 Or facfse.prest(saisiefse(indfse1).prestfac(i)).coefficient = 2.0) Then
                            wcoefz1z2 = wcoefz1z2 + facfse.prest(saisiefse(indfse1).prestfac(i)).coefficient
                            wmontZ1Z2 = wmontZ1Z2 + facfse.prest(saisiefse(indfse1).prestfac(i)).montantpaye
                            wdenombrement = wdenombrement + 1               '' cfr.7080 
                        End If
                    Next
                    ' A lone Z1/Z2 line finds no partner, leaves the counters at zero and is
                    ' formatted as a normal line.
                    If wdenombrement = 0 Then
                    Else
                        wcoefz1z2 = wcoefz1z2 + facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient
                        wmontZ1Z2 = wmontZ1Z2 + facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye
                        wdenombrement = wdenombrement + 1                       '' cfr.7080
                    End If
                Else
                    ' A later Z line of an already counted group gives back its number and jumps
                    ' to saut50, so only its annex entries are formatted.
                    noprest = noprest - 1
                    GoTo saut50
                End If
            End If

            '------------------------------ 0,8 * Z   6000000292

            If lprestanongap = "Z" And facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient = 0.8 Then
                ' Same grouping for Z lines with coefficient 0.8, but quantite is summed into
                ' wqteZ080 instead of the coefficient, and wnombrez080 counts the lines.
                If wnombrez080 = 0 Then
                    For i = indfse2 + 1 To MAX_LIGNES
                        If facfse.prest(saisiefse(indfse1).prestfac(i)).presta_Renamed = "" Then
                            Exit For
                        End If
                        If facfse.prest(saisiefse(indfse1).prestfac(i)).presta_Renamed = "Z" And facfse.prest(saisiefse(indfse1).prestfac(i)).coefficient = 0.8 Then
                            wqteZ080 = wqteZ080 + facfse.prest(saisiefse(indfse1).prestfac(i)).quantite
                            wmontZ080 = wmontZ080 + facfse.prest(saisiefse(indfse1).prestfac(i)).montantpaye
                            wnombrez080 = wnombrez080 + 1
                        End If
                    Next
                    If wnombrez080 = 0 Then
                    Else
                        wqteZ080 = wqteZ080 + facfse.prest(saisiefse(indfse1).prestfac(indfse2)).quantite
                        wmontZ080 = wmontZ080 + facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye
                        wnombrez080 = wnombrez080 + 1
                    End If
                Else
                    noprest = noprest - 1
                    GoTo saut50
                End If
            End If

            '-------------------------------- 

            forfaitat = 0
            ' forfaitat sums montantfacture of the annex entries from index 1 to the upper bound.
            ' Index 0 is not read, and a null or single-slot array leaves it at 0.
            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto Is Nothing Then
            ElseIf UBound(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto, 1) > 0 Then
                For i = 1 To UBound(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto, 1)
                    forfaitat = forfaitat + facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto(i).montantfacture
                Next
            End If
            ' Rounds up to the cent: 12.341 becomes 1234.1, its ceiling is 1235, and the result is
            ' 12.35.
            forfaitat = Math.Ceiling(forfaitat * 100) / 100

            wforfaitdentaire = 0


            ' For situation code "37", detaildent is split on "+" into lib_dent(1..k). Index 0
            ' stays unused, and k stays 0 when detaildent is blank.
            If structures_publiques_cps.situcps(situec).Fields(13) = "37" Then

                k = 0
                If Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent) <> "" Then
                    j = 1
                    i = InStr(1, facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent, "+")
                    If i > 0 Then
                        ' Example "11+12+13": the plus at 3 gives "11" and the plus at 6 gives
                        ' "12". InStr then returns 0, and the remaining "13" is taken after the
                        ' loop, so k=3.
                        Do While i > 0 And i < Len(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent)
                            k = k + 1
                            lib_dent(k) = Mid(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent, j, i - j)
                            j = i + 1
                            i = InStr(j, facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent, "+")
                        Loop
                        k = k + 1
                        lib_dent(k) = Mid(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent, j, Len(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent) - j + 1)
                    Else
                        k = k + 1
                        lib_dent(k) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent
                    End If
                End If
                ' For this situation code, wdenombrement is set to the tooth count k.
                wdenombrement = k

            End If
            If soinsdentaires And indfse2 = 0 Then
                For i = indfse2 + 1 To MAX_LIGNES
                    If facfse.prest(saisiefse(indfse1).prestfac(i)).presta_Renamed = "" Then Exit For
                    ' This loop reuses lprestanongap, which is reset to the current line's code
                    ' afterwards for the later FTR/FTN, Z/ZN and LPP checks.
                    lprestanongap = Trim(facfse.prest(saisiefse(indfse1).prestfac(i)).presta_Renamed)
                    If estforfaitdentaireCMU(lprestanongap) Then wforfaitdentaire = wforfaitdentaire + facfse.prest(saisiefse(indfse1).prestfac(i)).montantpaye
                Next i
                lprestanongap = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed

                montantf1910 = montantf1910 + wforfaitdentaire
                cumulforfaitdentaire = cumulforfaitdentaire + wforfaitdentaire
            End If
            ' From here each mef_ call writes part of the line's output. A negative result jumps
            ' to saut100 and is returned unchanged, so the later calls and the annex entries are
            ' skipped.
            codeext = mef_1610(modeCalculSTS)
            If codeext < 0 Then GoTo saut100          'mef_1610

            If facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" And facfse.ident.SMGfse <> "O" Then
                codeext = mef_1820()                            'TAUX TICKET MODERATEUR
                If codeext < 0 Then GoTo saut100
            End If


            ' Val compares numerically, so a situation field of "06" or "6" both select mef_1830
            ' for FTR/FTN lines entered with appasaisi.
            If Val(structures_publiques_cps.situcps(situec).Fields(13)) = 6 Or Val(structures_publiques_cps.situcps(situec).Fields(13)) = 76 Then
                If lprestanongap = "FTR" Or lprestanongap = "FTN" Then
                    If saisiefse(indfse1).appasaisi Then
                        codeext = mef_1830()
                        If codeext < 0 Then GoTo saut100
                    End If
                End If
            End If


            '---------modif cfr.4880 ----
            If Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).ep) <> "" Then
                codeext = mef_1840()
                If codeext < 0 Then GoTo saut100
            End If

            If structures_publiques_cps.situcps(situec).Fields(13) = "50" Then
                codeext = mef_1850()
                If codeext < 0 Then GoTo saut100
            End If

            ' And binds tighter than Or, so the SCM test on the line at deplafse2 applies only to
            ' code "01". Codes 19, 36, 45 and 18 need only a non-blank detaildent.
            If structures_publiques_cps.situcps(situec).Fields(13) = "19" Or structures_publiques_cps.situcps(situec).Fields(13) = "36" _
                    Or structures_publiques_cps.situcps(situec).Fields(13) = "45" Or structures_publiques_cps.situcps(situec).Fields(13) = "18" _
                    Or structures_publiques_cps.situcps(situec).Fields(13) = "01" And facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed = "SCM" Then

                If Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent) <> "" Then
                    codeext = mef_1860()
                    If codeext < 0 Then GoTo saut100
                End If
            End If

            If typps = "R" Or typps = "B" Then
                If Trim(saisiefse(indfse1).executantligne.numident) <> "" Then
                    codeext = mef_1870()                                'Exécutant des soins
                    If codeext < 0 Then GoTo saut100
                End If
            End If
            '--- modif 30/11/1999
            If Trim(saisiefse(indfse1).lieuexercice) <> "" Then
                codeext = mef_1880()
                If codeext < 0 Then GoTo saut100
            End If

            If Trim(saisiefse(indfse1).identreseau) <> "" Then
                codeext = mef_1890()
                If codeext < 0 Then GoTo saut100
            End If

            codeext = mef_2000()                            'SAS de saisie de la date et heure de soins
            If codeext < 0 Then GoTo saut100


            If facfse.ident.tpcomp = "O" Or facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Or fseEnrichie Or (GetPrivateProfileint("options", "transfertversoct", 0, tcecini) = 1) Then     '99830383
                codeext = mef_2010()
            End If
            ' When mef_2010 is not called, codeext still holds the non-negative mef_2000 result,
            ' so this test passes.
            If codeext < 0 Then GoTo saut100

            '-------- modif cfr 5062 dde AS 5063
            codeext = mef_2020(indfse1, indfse2)

            If codeext < 0 Then GoTo saut100

            If saisiefse(indfse1).preventioncommune Then
                codeext = mef_2030()             'prevention commune
                If codeext < 0 Then GoTo saut100
            End If

            If typps = "R" Then
                If lprestanongap = "Z" Or lprestanongap = "ZN" Then
                    ' cfr.tvaclemier2012 : nouvelles cotations Z pris en compte pour cliniques, les modificateurs ZF et C ne seront plus visibles pour les cliniques                    
                    If saisiefse(indfse1).appasaisi And codeext < 0 Then
                        GoTo saut100
                    End If
                End If
            End If

            '' modif cfr.6005   mef1730 CCAM, mef1710 ARMM, mef 2020.3 vérifications codes GAMT (Code Acte Classant Médicament ou dispositif Médical ou Prestation Hospitalière Codante)
            If structures_publiques_cps.situcps(situec).Fields(13) = "27" Then
                ' For situation "27", mef_1730 runs only when typenomenclature classes the code as
                ' LPP.
                If typenomenclature(lprestanongap) = "LPP" Then
                    codeext = mef_1730()
                    If codeext < 0 Then GoTo saut100
                End If
            End If
            ' Each tooth split out above goes to mef_1710 in order. k is 0 unless the "37" branch
            ' filled it, and then the loop does nothing.
            If Val(structures_publiques_cps.situcps(situec).Fields(13)) = 37 Then
                For i = 1 To k
                    codeext = mef_1710(lib_dent(i))
                    If codeext < 0 Then GoTo saut100
                Next
            End If

            'modif cfr.6402
            codeext = mef_3710(modeCalculSTS, indfse1, indfse2)
            If codeext < 0 Then GoTo saut100
' Both the normal path and grouped Z lines arrive here, so annex entries are formatted even for
' lines whose own formatting was skipped.
saut50:


            '--------------------------------- Prestations annexes cfr.4244 ------
            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto Is Nothing Then
            Else
                If UBound(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto, 1) > 0 Then
                    Dim libpresta As String
                    ' A negative result from these calls is returned as is, and codeext is set to 1
                    ' once the line is done.
                    For j = 1 To UBound(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto, 1)
                        libpresta = getNomPrestaAuto(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto(j).typepresta)
                        codeext = mise_en_forme_ligne_fse_PrestaAuto(libpresta, indfse1, indfse2, j)
                        If codeext < 0 Then GoTo saut100
                        ' Each annex entry's baseremb is added to the reimbursed total after the
                        ' entry is formatted, and the remainder is then recomputed from the
                        ' totals.
                        montantr1910 = montantr1910 + arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto(j).baseremb)
                        montanta1910 = montantf1910 - montantr1910
                        ' Only dht, ddt and dlt entries get the extra rate record and
                        ' mef_2020_Direct with their own baseremb; other types stop after
                        ' mise_en_forme_ligne_fse_PrestaAuto.
                        Select Case facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto(j).typepresta
                            Case typeprestaagenererenum.dht

                                If facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" And facfse.ident.SMGfse <> "O" Then
                                    codeext = mef_1820()                            'TAUX TICKET MODERATEUR
                                    If codeext < 0 Then GoTo saut100
                                End If

                                codeext = mef_2020_Direct(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto(j).baseremb)
                                If codeext < 0 Then GoTo saut100


                            Case typeprestaagenererenum.ddt
                                If facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" And facfse.ident.SMGfse <> "O" Then
                                    codeext = mef_1820()                            'TAUX TICKET MODERATEUR
                                    If codeext < 0 Then GoTo saut100
                                End If

                                codeext = mef_2020_Direct(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto(j).baseremb)
                                If codeext < 0 Then GoTo saut100

                            Case typeprestaagenererenum.dlt
                                If facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" And facfse.ident.SMGfse <> "O" Then
                                    codeext = mef_1820()                            'TAUX TICKET MODERATEUR
                                    If codeext < 0 Then GoTo saut100
                                End If

                                codeext = mef_2020_Direct(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto(j).baseremb)
                                If codeext < 0 Then GoTo saut100
                        End Select
                    Next j
                End If
            End If
            '----------------------------------------------------------------------
        Else
            ' The IDIK result is not checked, and codeext is then set to 1 for these lines.
            mise_en_forme_ligne_fse_IDIK(False)
        End If

        ' Reached after a successful line, so success is returned as 1 whatever the last mef_ call
        ' returned.
        codeext = 1

saut100:
        Return codeext

    End Function

    ''' <summary>
    ''' Formats a line passed in by reference instead of indexing it through saisiefse. montantpaye
    ''' is added to both the billed and the reimbursed totals, so this line leaves montanta1910
    ''' unchanged. noprest is incremented but no corr_prest entry is written. Returns 1, or the
    ''' first negative code from mef_1610_SMG or mef_2020SMG.
    ''' </summary>
    Public Function mise_en_forme_ligne_fse_SMG(ByRef modeCalculSTS As Boolean, ByRef datesaisie As Object, ByRef lignefacture As Strfse.prestation_facturee) As Short

        Dim lprestanongap As String
        Dim codeext As Short

        lprestanongap = lignefacture.presta_Renamed

        montantf1910 = montantf1910 + arrondi1(lignefacture.montantpaye)
        montantr1910 = montantr1910 + arrondi1(lignefacture.montantpaye)
        montanta1910 = montantf1910 - montantr1910

        noprest = noprest + 1

        codeext = mef_1610_SMG(datesaisie, facfse.ident.lieuexecfse, lignefacture)
        If codeext < 0 Then GoTo saut100          'mef_1610

        codeext = mef_2020SMG(lignefacture)
        If codeext < 0 Then GoTo saut100

        codeext = 1

saut100:
        Return codeext

    End Function


    ''' <summary>
    ''' Returns the medical category of a CCAM act, or "" when the lookup finds nothing or returns a
    ''' group of another type.
    ''' </summary>
    Public Function getCategorieMedicaleCCAM(ByRef presta As Strfse.prestation_facturee) As String
        Dim rep As String = ""
        Dim groupe, tous As New GroupeSV

        ' The query group has type 3101 and two fields, holding the act code and its CCAM
        ' activity.
        tous.TypeDeGroupe = 3101
        tous.NombreDeChamps = 2
        tous(0) = presta.presta_Renamed
        tous(1) = presta.activiteCCAM

        ' The looked-up group replaces the instance that New created on the Dim line.
        groupe = RechercherValeurCCAMLocal("CCAM-12", "Catégorie médicale", False, tous)

        If groupe IsNot Nothing Then
            ' Only a type 3118 reply is read, and its first field is taken as the category.
            If groupe.TypeDeGroupe = 3118 Then
                rep = groupe(0)
                GoTo saut
            End If
        End If
saut:
        Return rep
    End Function

End Module
End Namespace
