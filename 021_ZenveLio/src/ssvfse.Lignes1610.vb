' Builds records of type 1610 and appends them to the shared fsessv array, one record per billed
' line. Each call reserves a slot through ajouteindfsessv, counts it in nbgroup1610 and fills 16
' string fields: amounts are in cents, and dates use the yyyyMMddHHmm format. mef_1610 finds its
' line through the shared indices indfse1 and indfse2. It also reads module working values such as
' wdenombrement, wmontZ1Z2, wcoefz1z2, wnombrez080, wmontZ080, wqteZ080, wforfaitdentaire and
' forfaitat, which must be set before the call. It writes prixunitaire and denombrement back onto
' the facfse line. mef_1610_SMG takes the date, place and line as arguments and uses fixed
' coefficient, quantity and count values. Option Compare Text makes tests such as presta = "Z"
' ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Namespace ZenveLio
Partial Public Module ssvfse

    ''' <summary>
    ''' Returns 1 as a Short boxed in Object. modeCalculSTS only changes field 3, which holds the
    ''' act label.
    ''' </summary>
    Function mef_1610(ByVal modeCalculSTS As Boolean) As Object
        'flanquer les remboursements en sts
        indfsessv = ajouteindfsessv(indfsessv)
        nbgroup1610 = nbgroup1610 + 1
        ' New String(15) gives 16 elements, indexed 0 to 15, which matches FieldsCount.
        fsessv(indfsessv).Fields = New String(15) {}
        fsessv(indfsessv).FieldsCount = 16
        fsessv(indfsessv).Type = 1610
        ' The prestation number is padded to four digits, so 7 becomes "0007".
        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        'datesaisie
        fsessv(indfsessv).Fields(1) = CDate(saisiefse(indfse1).datesaisie).ToString("yyyyMMddHHmm")
        'lieuexec
        fsessv(indfsessv).Fields(2) = CStr(saisiefse(indfse1).lieuexec)
        'libelleacte
        If modeCalculSTS Then
            ' In STS calculation mode the act code goes through getActeAnonymise instead of being
            ' written as entered.
            fsessv(indfsessv).Fields(3) = getActeAnonymise(Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta))
        Else
            fsessv(indfsessv).Fields(3) = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta)
        End If
        fsessv(indfsessv).Fields(4) = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).complementp)
        ' Z acts with coefficient 1 or 2 use the grouped Z1/Z2 values when a count is pending. For
        ' example, wmontZ1Z2 = 12.5 gives "1250", and wcoefz1z2 = 1 gives "100".
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "Z" And wdenombrement <> 0 And _
            (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient = 1 Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient = 2) Then
            'montant
            fsessv(indfsessv).Fields(5) = CStr(wmontZ1Z2 * 100)
            'coefficient sts
            fsessv(indfsessv).Fields(7) = (wcoefz1z2 * 100).ToString("00")
            'denombrement
            fsessv(indfsessv).Fields(9) = wdenombrement.ToString("00")
            'quantite
            fsessv(indfsessv).Fields(8) = "01" 'quantite
        ElseIf facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "Z" And wnombrez080 <> 0 And _
            (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient = 0.8) Then
            'montant
            fsessv(indfsessv).Fields(5) = CStr(wmontZ080 * 100)
            'coefficient sts
            fsessv(indfsessv).Fields(7) = (arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient) * 100).ToString("00")
            'denombrement
            fsessv(indfsessv).Fields(9) = "01"
            'quantite
            fsessv(indfsessv).Fields(8) = wqteZ080.ToString("00") 'quantite
        Else
            'montant
            If wforfaitdentaire = 0 Then
                If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rsmg Then
                    ' SMG lines report SMGRMT as the amount instead of the amount paid.
                    fsessv(indfsessv).Fields(5) = CStr(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).SMGRMT * 100) 'montant
                    '    avis mutualité 25/0809
                Else
                    If forfaitat = 0 Then
                        fsessv(indfsessv).Fields(5) = CStr(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye * 100) 'montant
                    Else
                        ' A non-zero forfaitat is taken off the amount paid. For example, 25 - 1 =
                        ' 24 gives "2400".
                        fsessv(indfsessv).Fields(5) = CStr((facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye - forfaitat) * 100)
                    End If
                End If
            Else
                'forfait dentaire
                If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rsmg Then
                    MsgBox("pas de forfait dentaire en SMG ???")
                    ' After the message box is shown, the dental flat fee is still added to the
                    ' amount paid.
                    fsessv(indfsessv).Fields(5) = CInt((facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye + wforfaitdentaire) * 100) 'montant

                Else
                    fsessv(indfsessv).Fields(5) = CInt((facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye + wforfaitdentaire) * 100)  'montant
                End If
                ' Clearing the flat fee here means it is added to only one line.
                wforfaitdentaire = 0
            End If
            'coefficient sts
            fsessv(indfsessv).Fields(7) = (arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient / facfse.prest(saisiefse(indfse1).prestfac(indfse2)).diviseur) * 100).ToString("00")
            ' When this condition holds, the pending wdenombrement overwrites the line's count
            ' before the default below applies.
            If typps = "B" Or situcps(situec).Fields(13) = "37" Then
                facfse.prest(saisiefse(indfse1).prestfac(indfse2)).denombrement = wdenombrement
            End If
            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire = 0 Then
                ' A missing unit price is derived from the amount paid, the rounded
                ' coefficient/diviseur and the quantity. For example, 30 / (2 / 1) / 1 gives 15.
                facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye / arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient / facfse.prest(saisiefse(indfse1).prestfac(indfse2)).diviseur) / facfse.prest(saisiefse(indfse1).prestfac(indfse2)).quantite
            End If
            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).denombrement = 0 Then
                ' A count of 0 defaults to 1, so field 9 is at least "01".
                facfse.prest(saisiefse(indfse1).prestfac(indfse2)).denombrement = 1
            End If
            'denombrement
            fsessv(indfsessv).Fields(9) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).denombrement.ToString("00")
            'quantite
            fsessv(indfsessv).Fields(8) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).quantite.ToString("00") 'quantite
        End If
        'qualifdep
        fsessv(indfsessv).Fields(6) = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).qualifdep)
        ' A qualifier of "0" is sent as an empty field.
        If fsessv(indfsessv).Fields(6) = "0" Then
            fsessv(indfsessv).Fields(6) = "" 'qualifdep
        End If
        'prixunitaire
        'montant base
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "HN" Then
            ' For HN the unit price is the amount paid. This overrides any value derived above,
            ' and it happens before field 10 is written.
            facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye
        End If
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "ATD" _
            Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "ATL" Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "PA" _
            Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "FIS" Then
            ' For these codes the unit price is taken from the reimbursement base.
            facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb
        End If
        'LPP
        If typenomenclature(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta) = "LPP" Then
            ' Lines whose code belongs to the LPP nomenclature also take their unit price from the
            ' base.
            facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb
        End If
        'TSF
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "TSF" Then
            ' For TSF the unit price is six times the base. For example, a base of 10 gives 60,
            ' which is written as "6000".
            facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb * 6
        End If
        'TSA TSM TTE
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "TSA" Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "TSM" _
            Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "TTE" Then
            facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb
        End If
        ' CInt rounds the cent value to a whole number, and the Integer is stored as text in the
        ' string field.
        fsessv(indfsessv).Fields(10) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire * 100) 'prixunitaire
        fsessv(indfsessv).Fields(11) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb * 100) 'baseremb
        'tauxamo rembamo
        fsessv(indfsessv).Fields(12) = Convert.ToInt32(Math.Round(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).tauxremb)) 'taux_de_remb
        fsessv(indfsessv).Fields(13) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembamo * 100) 'rembamo
        ' For Z1/Z2 lines, fields 11 and 13 are recomputed from the unit price, quantity and
        ' grouped coefficient. For example, 2 × 10 × 1.5 = 30 at 60% gives "3000" and "1800".
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "Z" And wdenombrement <> 0 And _
            (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient = 1 Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient = 2) Then
            'montant
            Dim montz, montamoz1 As Double
            montz = arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire * facfse.prest(saisiefse(indfse1).prestfac(indfse2)).quantite * wcoefz1z2)
            montamoz1 = arrondi1(arrondi1(montz) * facfse.prest(saisiefse(indfse1).prestfac(indfse2)).tauxremb / 100)
            fsessv(indfsessv).Fields(11) = (CInt(montz * 100))
            fsessv(indfsessv).Fields(13) = (CInt(montamoz1 * 100))
        ElseIf facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta = "Z" And wnombrez080 <> 0 And _
            facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient = 0.8 Then
            'montant
            Dim montz, montamoz1 As Double
            ' For Z 0.8 lines the pending quantity wqteZ080 replaces the line's quantity when the
            ' base and AMO part are recomputed.
            montz = arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire * wqteZ080 * (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient))
            montamoz1 = arrondi1(arrondi1(montz) * facfse.prest(saisiefse(indfse1).prestfac(indfse2)).tauxremb / 100)
            fsessv(indfsessv).Fields(11) = (CInt(montz * 100))
            fsessv(indfsessv).Fields(13) = (CInt(montamoz1 * 100))
        End If
        'legende zone
        If facfse.ident.tpcomp = "O" Or facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Then
            fsessv(indfsessv).Fields(14) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembcomp * 100) 'rembcomp
            '23/10/2013
            If utilisationSTS And Not dernieremiseenforme And Not facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembcompforce Then
                ' During STS use, before the last formatting pass, a zero complementary amount is
                ' sent empty unless rembcompforce is set.
                If fsessv(indfsessv).Fields(14) = "0" Then
                    fsessv(indfsessv).Fields(14) = ""
                End If
            End If
        Else
            fsessv(indfsessv).Fields(14) = "" 'rembcomp
        End If
        If benec > 0 Then
            If facfse.ident.tpamo = "O" And (facfse.ident.en_CMU Or VITALE.benef(benec).Fields(VITALE_COMPL_MUTUELLE) = NO_CONTRAT_CMU _
                Or VITALE.benef(benec).Fields(VITALE_COMPL_MUTUELLE) = NO_CONTRAT_CMU_BIS) Then
            End If
        End If
        ' mtm is written in cents like the other amounts.
        fsessv(indfsessv).Fields(15) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).mtm * 100)  'mtm
        ' The record is already stored in fsessv, so the return value only reports completion.
        mef_1610 = CShort(1)
    End Function

    ''' <summary>
    ''' None of the ByRef arguments is modified. The record is built only from them and from
    ''' noprest.
    ''' </summary>
    Function mef_1610_SMG(ByRef datesaisie As Date, ByRef lieuexec As Object, ByRef lignefacture As prestation_facturee) As Object
        '=== Modif du 10/06/2019 Cosmetique
        'flanquer les remboursements en SMG
        indfsessv = ajouteindfsessv(indfsessv)
        nbgroup1610 = nbgroup1610 + 1
        fsessv(indfsessv).Fields = New String(15) {}
        fsessv(indfsessv).FieldsCount = 16
        fsessv(indfsessv).Type = 1610
        ' The prestation number comes from the shared noprest, as in mef_1610.
        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        'datesaisie
        fsessv(indfsessv).Fields(1) = datesaisie.ToString("yyyyMMddHHmm")
        'lieuexec
        fsessv(indfsessv).Fields(2) = CStr(lieuexec)
        fsessv(indfsessv).Fields(3) = Trim(lignefacture.presta)
        fsessv(indfsessv).Fields(4) = Trim(lignefacture.complementp)
        ' The amount paid is written in cents without any flat-fee adjustment.
        fsessv(indfsessv).Fields(5) = CInt(lignefacture.montantpaye * 100) 'montant
        ' DAT gets an empty qualifier, and every other code gets "L".
        If Trim(lignefacture.presta) = "DAT" Then
            fsessv(indfsessv).Fields(6) = "" 'qualifdep
        Else
            fsessv(indfsessv).Fields(6) = "L" 'qualifdep
        End If
        ' Coefficient, quantity and count are fixed at "100", "01" and "01" regardless of the
        ' line's own values.
        fsessv(indfsessv).Fields(7) = "100" 'coefficient sts
        fsessv(indfsessv).Fields(8) = "01" 'quantite
        fsessv(indfsessv).Fields(9) = "01" 'denombrement
        fsessv(indfsessv).Fields(10) = CInt(lignefacture.prixunitaire * 100) 'prixunitaire

        fsessv(indfsessv).Fields(11) = (CInt(lignefacture.baseremb * 100)) 'baseremb

        fsessv(indfsessv).Fields(12) = Convert.ToInt32(Math.Round(lignefacture.tauxremb)) 'taux_de_remb
        ' The AMO reimbursement is filled from baseremb, not from rembamo, so it equals the base
        ' whatever tauxremb is.
        fsessv(indfsessv).Fields(13) = CInt(lignefacture.baseremb * 100) 'rembamo
        ' The complementary reimbursement is always empty in this record.
        fsessv(indfsessv).Fields(14) = "" 'rembcomp
        fsessv(indfsessv).Fields(15) = CInt(lignefacture.mtm * 100)  'mtm
        Return CShort(1)
    End Function
End Module
End Namespace
