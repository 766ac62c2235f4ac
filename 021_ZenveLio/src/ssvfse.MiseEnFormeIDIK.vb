' Formats the ID/IF family and IK lines of the current invoice saisiefse(indfse1) into output
' lines, depending on the pass number indfse2 and a test on the invoice's first line. Each
' matching line gets a new output number noprest, and corr_prest maps that number back to the
' invoice and line index. The line then runs through a fixed chain of mef_ steps, and the first
' negative result ends the function and is returned. IK lines are handled in a second loop and
' split into chunks of at most 99 units. Option Compare Text makes every code comparison here
' case-insensitive.
Option Compare Text
Imports System.Data.SqlClient
Imports System.Math
Imports System.Web.Services

Imports System.Net.Mail
 

Namespace ZenveLio
    Partial Public Module ssvfse


#Region "TRAITEMENT DES PRESTATIONS D'UNE FACTURE"


    ''' <summary>
    ''' Returns 0 when nothing runs, otherwise the result of the last step called. It reads and
    ''' advances the shared indfse1, deplafse2, noprest and corr_prest.
    ''' </summary>
    Public Function mise_en_forme_ligne_fse_IDIK(ByRef modeCalculSTS As Boolean) As Short
        mise_en_forme_ligne_fse_IDIK = 0
        ' And binds tighter than Or, so pass 0 runs only when indicateurdeparcours is false for
        ' the code in prestfac(0), and pass 1 only when it is true. Any other indfse2 does
        ' nothing. Only this test reads prestfac(0); both loops start at index 1.
        If indfse2 = 0 And Not indicateurdeparcours(facfse.prest(saisiefse(indfse1).prestfac(0)).presta_Renamed) Or indfse2 = 1 And indicateurdeparcours(facfse.prest(saisiefse(indfse1).prestfac(0)).presta_Renamed) Then

            For deplafse2 = 1 To MAX_LIGNES
                ' An empty code ends the scan, so lines after a gap are never reached.
                If facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed = "" Then Exit For

                'IF
                If facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed = "ID" Or facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed = "IF" Or facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed = "IFA" Or facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed = "IFN" Or facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed = "IFO" Or facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed = "IFP" Or facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed = "IFR" Or facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed = "IFS" Then
                    ' corr_prest row 1 holds the invoice index and row 2 the source line for
                    ' output line noprest.
                    noprest = (noprest + 1)
                    corr_prest(1, noprest) = indfse1
                    corr_prest(2, noprest) = deplafse2

                    ' The steps run in this order and see the current line only through deplafse2
                    ' and noprest. A negative result is returned unchanged.
                    mise_en_forme_ligne_fse_IDIK = mef_1620()                                         ' CALCUL DE L'OPAM COMPLEMENTAIRE
                    If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function

                    ' mef_1820 is skipped when either matfse or acctfse is "O".
                    If facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" Then
                        mise_en_forme_ligne_fse_IDIK = mef_1820()                                   ' CHOIX DU PRESTA DE TRANSPORT PREF POUR LE COUVERT SOCIAL
                        If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function
                    End If

                    mise_en_forme_ligne_fse_IDIK = mef_2000_IDIK()                                           ' DETERMINATION DU PRIX UNITAIRE
                    If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function

                    mise_en_forme_ligne_fse_IDIK = mef_2010_IDIK()                                           ' Calcul des remboursements en ID / IK
                    If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function

                    mise_en_forme_ligne_fse_IDIK = mef_2020(indfse1, deplafse2)                        ' Calcul de l'AMO
                    If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function

                    mise_en_forme_ligne_fse_IDIK = mef_3710(modeCalculSTS, indfse1, deplafse2)
                    If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function
                End If
            Next deplafse2

            ' CAS DES PRESTATIONS RESIDUELLES IK
            For deplafse2 = 1 To MAX_LIGNES
                If facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed = "" Then Exit For
                ' Matches any code beginning with IK in any letter case.
                If Left(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed, 2) = "IK" Then
                    Dim nbIK As Integer
                    nbIK = facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).quantite
                    ' A quantity of 100000 or more shows a message and leaves the loop, so the
                    ' remaining IK lines are not formatted. The function then returns the last
                    ' step's value, which is not negative.
                    If facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).quantite < 100000 Then

                        'Affectation quantite = 99 maxi jusqu'à 
                        Dim reliquat As Integer = nbIK
                        Dim ligneIK As appel_1630 = New appel_1630
                        ' Per-unit amounts are computed once from the line totals and shared by
                        ' every chunk. A quantity of 0 divides by 1, so the totals pass through
                        ' unchanged.
                        ligneIK.baseRembUnitaire = facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).baseremb / If(nbIK = 0, 1, nbIK)
                        ligneIK.rembamoUnitaire = facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).rembamo / If(nbIK = 0, 1, nbIK)
                        ligneIK.rembcompUnitaire = facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).rembcomp / If(nbIK = 0, 1, nbIK)
                        ligneIK.mtmUnitaire = facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).mtm / If(nbIK = 0, 1, nbIK)
                        ' The loop tests its condition at the end, so one output line is made even
                        ' for a quantity of 0 or a negative quantity; reliquat then drops to 0.
                        ' Example: 250 units give chunks of 99, 99 and 52, which makes three
                        ' output numbers that all point to the same source line.
                        Do
                            noprest = (noprest + 1)

                            If reliquat > 99 Then
                                ligneIK.quantite = 99
                            Else
                                ligneIK.quantite = reliquat
                            End If
                            reliquat = reliquat - ligneIK.quantite

                            corr_prest(1, noprest) = indfse1
                            corr_prest(2, noprest) = deplafse2

                            ' Unlike the first loop, this loop calls mef_1630 with the chunk in
                            ' place of mef_1620. It also runs mef_3470 after mef_3710.
                            mise_en_forme_ligne_fse_IDIK = mef_1630(ligneIK)                                         ' MISE EN FORME ET CALCUL DES MONTANTS
                            If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function

                            If facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" Then
                                mise_en_forme_ligne_fse_IDIK = mef_1820()                                            ' CHOIX DES PRESTA DE TRANSPORT A REPRENDRE A TITRE INFO POUR INDIQUER LA VALEUR EN CS
                                If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function
                            End If

                            mise_en_forme_ligne_fse_IDIK = mef_2000_IDIK()                                           ' DETERMINATION DU PRIX UNITAIRE
                            If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function

                            mise_en_forme_ligne_fse_IDIK = mef_2010_IDIK()                                           ' Calcul des remboursements en ID / IK
                            If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function

                            mise_en_forme_ligne_fse_IDIK = mef_2020(indfse1, deplafse2)                        ' Calcul de l'AMO
                            If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function

                            mise_en_forme_ligne_fse_IDIK = mef_3710(modeCalculSTS, indfse1, deplafse2)
                            If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function

                            mise_en_forme_ligne_fse_IDIK = mef_3470()
                            If mise_en_forme_ligne_fse_IDIK < 0 Then Exit Function
                        Loop While reliquat > 0
                    Else
                        ' Nothing more is done after this message, and no error value is set.
                        MessageBox.Show("Coefficient IK invalide : " & nbIK)
                        Exit For
                    End If
                End If
            Next deplafse2
        End If

    End Function


#End Region


    End Module
End Namespace
