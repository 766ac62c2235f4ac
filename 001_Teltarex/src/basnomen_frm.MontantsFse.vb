' Refreshes the amount fields of a late-bound billing form from the facfse record, library totals
' and the globals globtotalao and totalcompfac. Empty prestation rows are blanked first. Each
' non-CCAM prestation is then written into a form row, with indemnity codes sent to fixed rows
' past the first five. Total row 11 and, except on frmnomenclature, row 13 are filled next. Option
' Compare Text makes the string tests here, such as "IK", case-insensitive.
Option Compare Text

Imports CtrlTeltarexDotnet
Imports Microsoft.VisualBasic.Compatibility
Imports System.Runtime.InteropServices
Imports System.Management
Imports QRCoder
Imports ZenveLio
Imports ZenveLio.Strfse

Partial Module basnomen_frm

    Public Sub maj_montants_fse(ByRef f As Object, ByRef flg As Boolean, ByRef flg_mut As Boolean)
        Dim i As Short
        Dim montant_amo As Double
        Dim nb_presta As Integer
        Dim Leform As System.Type
        Dim limit_i As Short
        Dim numpresta_i As Short
        Dim k As Short
        Dim flg_x As Boolean
        Dim kx As Short
        Dim j_ik As Short

        ' An empty form name is set from its runtime type, and any type other than frmnomenclature
        ' is named frmfse, because every later branch keys on f.name.
        If f.name = "" Then
            Leform = f.GetType()
            If Leform.Name = "frmnomenclature" Then
                f.name = "frmnomenclature"
            Else
                f.name = "frmfse"
            End If
        End If
        ' The check reads the shared frmfse instance whatever form f is, so no form is refreshed
        ' while frmfse is loading.
        If frmfse.enchargement Then
            Exit Sub
        End If
        '  on reinitialise les montants

        If Not f.cprestation(0) Is Nothing Then
            ' The pass runs six rows past the top index of Cprestation, with prestation numbers
            ' one-based: if UBound is 5, i runs 0 to 11 and prestations 1 to 12 are checked.
            limit_i = UBound(f.Cprestation) + 1 + 5
            For i = 0 To limit_i
                numpresta_i = i + 1
                If facfse.prest(numpresta_i).num_prestation = 0 Then
                    Call maj_montant_blanc(f, i, flg_mut)
                End If
            Next i
            k = 0
            flg_x = False
            limit_i = UBound(f.Cprestation) + 1 + 5 - 1
            For i = 0 To limit_i
                numpresta_i = i + 1
                kx = k
                ' The row counter k can jump ahead on indemnities, so the loop stops once k passes
                ' the last row index (UBound+5).
                If k > UBound(f.Cprestation) + 1 + 5 - 1 Then
                    Exit For
                End If
                If facfse.prest(numpresta_i).prestaCCAM = False Then
                    ' Indemnities leave the running row order: IK goes to row 7, IKM to 8, IKS to
                    ' 9 and any other indemnity to 6. k then continues from there, so a later
                    ' ordinary prestation after IK lands on row 8.
                    If estIndemnite(facfse.prest(numpresta_i).presta_Renamed) Then
                        j_ik = 0
                        If facfse.prest(numpresta_i).presta_Renamed = "IK" Then
                            j_ik = 1
                        ElseIf facfse.prest(numpresta_i).presta_Renamed = "IKM" Then
                            j_ik = 2
                        ElseIf facfse.prest(numpresta_i).presta_Renamed = "IKS" Then
                            j_ik = 3
                        End If
                        kx = 5 + j_ik + 1               '' 5 lignes de remboursement
                        k = kx
                    End If
                    '  traite le cas ou plusieurs prestation avaient les montants inscrits
                    If facfse.prest(numpresta_i).num_prestation = 0 Then

                        '' la prestation est vide
                    Else
                        ' Only prestations with a number are written, but k still advances for
                        ' empty non-CCAM entries, keeping later rows aligned.
                        Call maj_montant_prestation(f, kx, numpresta_i, flg_mut, flg)
                    End If
                    k = k + 1
                End If
            Next i
        End If
        '' affiche que le total du CODEFACT lie a la lignes
        montant_amo = Interface_entree_librairie.getBaseRembTotale()
        nb_presta = Interface_entree_librairie.getNbPrestationsLigne(0)
        If Val(nb_presta) = 0 And _
        f.Ccomplement.selectedindex < 1 And _
        f.cidf.selectedindex < 1 And _
        f._cidk_0.selectedindex < 1 And _
        f._cidk_1.selectedindex < 1 And _
        f._cidk_2.selectedindex < 1 Then
            Call maj_montant_blanc(f, i, flg_mut)
        Else
            If (f.name = "frmnomenclature" Or f.name = "frmfse") And True Then
                ' Amounts are scaled by 100 before formatting, so a total of 23.50 is passed as
                ' 2350.
                f._montant_11.text = BasChaine.PrixCadreDroite((facfse.ident.mttotal * 100))
                f._montant_amo_11.text = BasChaine.PrixCadreDroite((montant_amo * 100))
                If f.name = "frmfse" Then
                    f._montant_rmbt_amo_11.text = BasChaine.PrixCadreDroite((globtotalao * 100))
                    f._montant_rmbt_amc_11.text = BasChaine.PrixCadreDroite((totalcompfac * 100))
                End If
                If FlgEcranFSE Then
                    f._montant_depassement_11.text = ""
                Else
                    f._montant_depassement_11.text = _
                             BasChaine.PrixCadreDroite((((facfse.ident.mttotal - montant_amo) * 100)))
                End If
            Else
                f.montant(11).text = BasChaine.PrixCadreDroite((facfse.ident.mttotal * 100))
                f.montant_amo(11).text = BasChaine.PrixCadreDroite((montant_amo * 100))
                f.montant_rmbt_amo(11).text = BasChaine.PrixCadreDroite((montant_amo * 100))
                f.montant_rmbt_amc(11).text = BasChaine.PrixCadreDroite((totalcompfac * 100))
                If FlgEcranFSE Then
                    f.montant_depassement(11).text = BasChaine.PrixCadreDroite(((facfse.ident.mttotal * 100) - (montant_amo * 100) - (totalcompfac * 100)))
                Else
                    f.montant_depassement(11).text = BasChaine.PrixCadreDroite(((facfse.ident.mttotal * 100) - (montant_amo * 100)))
                End If
            End If
            If (f.Name <> "frmfse" And f.name <> "frmnomenclature") Then
                f.prix_unit(11).text = BasChaine.PrixCadreDroite(facfse.ident.montanttotalregle * 100)
            Else
                If f.Name = "frmfse" Then
                    f._prix_unit_11.text = BasChaine.PrixCadreDroite(facfse.ident.montanttotalregle * 100)
                End If
            End If
            ' When flg is False, the montant field of row i is re-enabled. Values of i outside 0
            ' to 11 enable nothing.
            If flg = False Then
                Select Case i
                    Case 0
                        f._montant_0.enabled = True

                    Case 1
                        f._montant_1.enabled = True
                    Case 2
                        f._montant_2.enabled = True
                    Case 3
                        f._montant_3.enabled = True
                    Case 4
                        f._montant_4.enabled = True
                    Case 5
                        f._montant_5.enabled = True
                    Case 6
                        f._montant_6.enabled = True
                    Case 7
                        f._montant_7.enabled = True
                    Case 8
                        f._montant_8.enabled = True
                    Case 9
                        f._montant_9.enabled = True
                    Case 10
                        f._montant_10.enabled = True
                    Case 11
                        f._montant_11.enabled = True
                End Select
            End If
        End If
        ' Row 13 repeats the row 11 reimbursements. frmfse copies the trimmed texts, and other
        ' forms format prest(11).rembcomp without the factor of 100.
        If f.name <> "frmnomenclature" Then
            If f.name <> "frmfse" Or False Then
                f.montant_rmbt_amo(13).text = f.montant_rmbt_amo(11).text
                f.montant_rmbt_amc(13).text = BasChaine.PrixCadreDroite((facfse.prest(11).rembcomp))
            Else
                f._montant_rmbt_amo_13.text = Trim(f.montant_rmbt_amo(11).text)
                f._montant_rmbt_amc_13.text = Trim(f.montant_rmbt_amc(11).text)
            End If
            If FlgEcranFSE Then
                If f.name <> "frmfse" Then
                    f.taux(13).text = Val(facfse.prest(13).tauxremb)
                End If
                f.montant_depassement(13).text = BasChaine.PrixCadreDroite((100 * (facfse.ident.mttotal - globtotalao - totalcompfac)))
            Else
                If f.name <> "frmfse" Or False Then
                    f.montant_depassement(13).text = BasChaine.PrixCadreDroite((100 * (facfse.ident.mttotal - globtotalao)))
                End If
            End If
        End If
        ' flg_mut alone decides whether the two separator lines are shown.
        f._Line1_4.Visible = flg_mut
        f._Line1_5.Visible = flg_mut
    End Sub


End Module
