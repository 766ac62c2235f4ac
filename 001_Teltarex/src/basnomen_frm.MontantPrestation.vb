' Fills or clears one row i of a late-bound form's amount controls using the service line
' facfse.prest(indexPresta). maj_montant_prestation writes the amounts and, through flg and
' flg_mut, decides which columns are shown and editable. maj_montant_blanc empties the same row
' and greys its total. Option Compare Text makes the form-name and code comparisons below
' case-insensitive.
Option Compare Text

Imports ZenveLio
Imports ZenveLio.Strfse

Partial Module basnomen_frm
    Sub maj_montant_prestation(ByRef f As Object, ByVal i As Integer, ByVal indexPresta As Short, ByVal flg_mut As Boolean, flg As Boolean)
        Dim a As Double
        Dim b As String

        ' Amounts are passed to PrixCadreDroite in hundredths, so 12.5 is sent as 1250.
        f.montant(i).text = PrixCadreDroite(facfse.prest(indexPresta).montantpaye * 100, 11, 0, 0, Nothing, Nothing)

        f.montant_amo(i).text = PrixCadreDroite(facfse.prest(indexPresta).baseremb * 100, 11, 0, 0, Nothing, Nothing)
        f.montant_rmbt_amo(i).text = PrixCadreDroite(facfse.prest(indexPresta).rembamo * 100, 11, 0, 0, Nothing, Nothing)

        If f.name <> "frmnomenclature" Then '08/09/2021 - variable nulle dans frmnomenclature
            f.taux(i).text = Val(facfse.prest(indexPresta).tauxremb)
        End If

        f.montant_rmbt_amc(i).text = PrixCadreDroite(facfse.prest(indexPresta).rembcomp * 100, 11, 0, 0, Nothing, Nothing)

        ' The overrun is the amount paid minus the reimbursement base: paid 30 and base 23 gives
        ' 7, sent as 700. A base above the amount paid gives a negative overrun.
        a = facfse.prest(indexPresta).montantpaye - facfse.prest(indexPresta).baseremb
        b = PrixCadreDroite(a * 100, 11, 0, 0, Nothing, Nothing)
        f.montant_depassement(i).text = b

        If f.Name = "frmfse" Then

            If Not (f.prix_unit.Item(1) Is Nothing) Then

                ' For code FIS, the unit price column shows the amount paid instead of
                ' prixunitaire.
                If facfse.prest(indexPresta).presta_Renamed = "FIS" Then

                    f.prix_unit(i).text = PrixCadreDroite(facfse.prest(indexPresta).montantpaye * 100, 11, 0, 0, Nothing, Nothing)
                Else

                    f.prix_unit(i).text = PrixCadreDroite(facfse.prest(indexPresta).prixunitaire * 100, 11, 0, 0, Nothing, Nothing)
                End If
            End If
        End If

        ' When flg is True, the total keeps whatever enabled state it already had.
        If flg = False Then

            f.montant(i).enabled = True
        End If

        f.montant(i).backcolor = ColorTranslator.FromOle(&HFFFFFF)
        f.montant_rmbt_amc(i).visible = flg_mut
        If f.name <> "frmnomenclature" Then '08/09/2021 - variable nulle dans frmnomenclature
            f.montant_rmbt_amc(i).enabled = flg_mut
            ' The AMC reimbursement can be edited only when flg_mut is True and STS is not in use.
            ' Otherwise it is made read-only with the forced colour.
            If flg_mut = True And structures_publiques_sts.utilisationSTS = False Then '02/01/2023
                'ajout 28/08/2018 pour régler le problème de rmbt AMC surligné en jaune
                f.montant_rmbt_amc(i).backColor = ColorTranslator.FromOle(&HFFFFFF)
                f.montant_rmbt_amc(i).readonly = False
            Else

                f.montant_rmbt_amc(i).backColor = ColorTranslator.FromOle(ColorForcePonctuel) 'Coloration force de la zone : Ajout du 08/04/2009
                f.montant_rmbt_amc(i).readonly = True '26/12/2013
            End If
        End If

        f.montant_depassement(i).visible = flg_mut
    End Sub

    Sub maj_montant_blanc(ByRef f As Object, ByVal i As Integer, flg_mut As Boolean)

        f.montant(i).text = ""
        f.montant(i).enabled = False
        f.montant(i).backcolor = ColorTranslator.FromOle(&HE0E0E0)

        f.montant_amo(i).text = ""
        f.montant_depassement(i).text = ""
        f.montant_depassement(i).Visible = flg_mut
        ' Rows 11 and above keep their reimbursement and rate text. Rows 12 and above also keep
        ' their unit price.
        If i < 11 Then

            f.montant_rmbt_amo(i).text = ""
            f.montant_rmbt_amc(i).text = ""
            f.montant_rmbt_amc(i).Visible = flg_mut
            If f.Name = "frmfse" Then

                f.taux(i).text = ""
            End If
        End If

        If i < 12 Then

            If f.Name = "frmfse" Then

                f.prix_unit(i).text = ""
            End If
        End If
    End Sub

End Module
