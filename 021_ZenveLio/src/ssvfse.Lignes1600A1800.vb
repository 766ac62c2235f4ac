' Builds fixed-layout records one at a time in the shared fsessv array, each tagged with a numeric
' Type. Every mef_ function asks ajouteindfsessv for the slot to fill, stores it in indfsessv,
' bumps a per-group counter, sizes Fields and fills it from the billed line
' facfse.prest(saisiefse(indfse1).prestfac(k)), where k is indfse2 or deplafse2. noprest, indfse1,
' indfse2, deplafse2 and the w-prefixed module values must therefore be set by the caller first.
' Money goes out as integer hundredths through CInt(x * 100). Option Compare Text makes every
' string test below case-insensitive, so "z" matches "Z" and "hn" matches "HN".
Option Compare Text
Option Explicit On

Imports System.Data.Odbc
Imports ADODB
Imports System.Web.Services

Imports OpenPop.Mime
Imports OpenPop.Mime.Header
Imports OpenPop.Pop3

Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Compatibility

Imports Fisigrille.GrilleImpression
Imports Fisigrille.Common
Imports Fisigrille.wingrille

Imports System.Security.Cryptography.X509Certificates
Imports System.Reflection

Imports System.ServiceModel

Imports Teleservices


Namespace ZenveLio
Partial Public Module ssvfse




    Public Function mef_1610CCAM() As Object ' On renvoi 1 si pas de présta en plus à mettre dans le LOT

        Dim az As Short

        ' ajouteindfsessv gets the current index, and its result is written back to indfsessv, so
        ' the next mef_ call appends after this record.
        az = ajouteindfsessv(indfsessv)
        indfsessv = az

        nbgroup1610 = nbgroup1610 + 1

        ' ReDim Fields(15) allocates indices 0 to 15, matching the 16 declared in FieldsCount.
        ReDim fsessv(indfsessv).Fields(15)
        fsessv(indfsessv).FieldsCount = 16
        fsessv(indfsessv).Type = 1610
        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = CDate(saisiefse(indfse1).datesaisie).ToString("yyyyMMddHHmm") ' 202212310845
        fsessv(indfsessv).Fields(2) = saisiefse(indfse1).lieuexec


        fsessv(indfsessv).Fields(3) = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).regroupementCCAM)
        fsessv(indfsessv).Fields(4) = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).complementp)

        ' The Z branch takes its amount, coefficient and count from shared module values instead
        ' of the line, and always writes quantity "01". For example, wmontZ1Z2 = 12.34 gives 1234,
        ' and wcoefz1z2 = 1.5 gives "150", since "00" only sets a two-digit minimum.
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "Z" And wdenombrement <> 0 And (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient = 1 Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient = 2) Then
            fsessv(indfsessv).Fields(5) = CInt(wmontZ1Z2 * 100)
            fsessv(indfsessv).Fields(7) = (wcoefz1z2 * 100).ToString("00")
            fsessv(indfsessv).Fields(9) = wdenombrement.ToString("00")
            fsessv(indfsessv).Fields(8) = "01"
        Else
            ' With no dental flat fee pending, the amount is the SMG amount or the amount paid,
            ' less forfaitat. For example, montantpaye 30 and forfaitat 2 give 2800.
            If wforfaitdentaire = 0.0 Then
                If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rsmg Then
                    fsessv(indfsessv).Fields(5) = CInt((facfse.prest(saisiefse(indfse1).prestfac(indfse2)).SMGRMT - forfaitat) * 100)
                Else
                    fsessv(indfsessv).Fields(5) = CInt((facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye - forfaitat) * 100)
                End If
            Else
                ' A pending dental fee is added to the amount only for non-CCAM lines. CCAM lines
                ' send the amount paid alone.
                If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM Then
                    fsessv(indfsessv).Fields(5) = CInt((facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye) * 100)
                Else
                    If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rsmg Then
                        MsgBox("pas de forfait dentaire en SMG ???")
                    End If
                    fsessv(indfsessv).Fields(5) = CInt((facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye + wforfaitdentaire) * 100)
                End If
                ' The fee is cleared after this line uses it, so a later line does not count it
                ' again.
                wforfaitdentaire = 0
            End If

            ' The coefficient/diviseur ratio, as returned by arrondi1, is sent in hundredths. For
            ' example, a ratio of 1 becomes "100".
            fsessv(indfsessv).Fields(7) = (arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient / facfse.prest(saisiefse(indfse1).prestfac(indfse2)).diviseur) * 100).ToString("00")


            ' For these cases the shared wdenombrement replaces the line's own count in facfse, so
            ' later readers of the line see it too.
            If typps = "B" Or situcps(situec).Fields(13) = "37" Then
                facfse.prest(saisiefse(indfse1).prestfac(indfse2)).denombrement = wdenombrement
            End If

            ' A missing unit price is derived from the amount paid, the ratio and the quantity,
            ' and written back to the line. For example, montantpaye 30, coefficient 2, diviseur 1
            ' and quantite 1 give 15. Lines with qualifier "N" and CCAM lines keep 0 here.
            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire = 0 And facfse.prest(saisiefse(indfse1).prestfac(indfse2)).qualifdep <> "N" And facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM = False Then
                facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye / arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).coefficient / facfse.prest(saisiefse(indfse1).prestfac(indfse2)).diviseur) / facfse.prest(saisiefse(indfse1).prestfac(indfse2)).quantite
            End If

            ' A zero count is stored back as 1, so the record and any later use of the line never
            ' see 0.
            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).denombrement = 0 Then
                facfse.prest(saisiefse(indfse1).prestfac(indfse2)).denombrement = 1
            End If
            fsessv(indfsessv).Fields(9) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).denombrement.ToString("00")

            fsessv(indfsessv).Fields(8) = (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).quantite).ToString("00")

        End If
        fsessv(indfsessv).Fields(6) = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).qualifdep)
        ' A qualifier of "0" is sent as an empty field.
        If fsessv(indfsessv).Fields(6) = "0" Then
            fsessv(indfsessv).Fields(6) = ""
        End If

        ' This override and the forced-data one below run after the derivation above, so the last
        ' matching rule sets the unit price written to field 10.
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "HN" Then
            facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye
        End If

        ' Applies only when no association is recorded.
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).donneeforcee(2) = True And facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye And facfse.prest(saisiefse(indfse1).prestfac(indfse2)).modCCAM.modAMO(1) = "" And facfse.prest(saisiefse(indfse1).prestfac(indfse2)).modCCAM.modAMO(2) = "" And facfse.prest(saisiefse(indfse1).prestfac(indfse2)).modCCAM.modAMO(3) = "" And facfse.prest(saisiefse(indfse1).prestfac(indfse2)).modCCAM.modAMO(4) = "" Then 'Si données forcées alors pas de transfo prix
            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).associationCCAM = "" Then
                facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb
            End If
        End If

        ' Field 10 has to be written after the three adjustments above, or it would carry the
        ' unadjusted price.
        fsessv(indfsessv).Fields(10) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire * 100)


        fsessv(indfsessv).Fields(11) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb * 100)
        fsessv(indfsessv).Fields(12) = CStr(CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).tauxremb))
        fsessv(indfsessv).Fields(13) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembamo * 100)

        ' This must follow the assignment of field 6 above, which it overwrites. The base and the
        ' rate are also zeroed.
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).remboursementexceptionnelCCAM = "N" Then
            fsessv(indfsessv).Fields(6) = "N" 'On enlève la mention LPP
            fsessv(indfsessv).Fields(11) = "0"
            fsessv(indfsessv).Fields(12) = "0"
        End If

        ' The complementary amount is sent only when tpcomp is "O" or one of the two DRE flags is
        ' set. Otherwise the field is empty.
        If facfse.ident.tpcomp = "O" Or facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Then

            fsessv(indfsessv).Fields(14) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembcomp * 100)
            ' Under utilisationSTS, before the final formatting pass and with no AMC forcing, a
            ' zero complementary amount is sent empty rather than as "0".
            If utilisationSTS And Not dernieremiseenforme = True And facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageAMC = 0 Then
                If fsessv(indfsessv).Fields(14) = "0" Then
                    fsessv(indfsessv).Fields(14) = ""
                End If
            End If
        Else

            fsessv(indfsessv).Fields(14) = ""
        End If

        If facfse.ident.tpamo = "O" And (facfse.ident.en_CMU Or VITALE.benef(benec).Fields(VITALE_COMPL_MUTUELLE) = Declarat.NO_CONTRAT_CMU Or VITALE.benef(benec).Fields(VITALE_COMPL_MUTUELLE) = Declarat.NO_CONTRAT_CMU_BIS) Then


        End If


        fsessv(indfsessv).Fields(15) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).mtm * 100)

        ' Every path returns 1.
        Return CShort(1)
    End Function

    ''' <summary>
    ''' Fills a 12-field record from the line at deplafse2, not indfse2, and shares its counter with
    ''' mef_1630.
    ''' </summary>
    Public Function mef_1620() As Object

        Dim i As Short

        i = ajouteindfsessv(indfsessv)
        indfsessv = i

        nbgroup16201630 = nbgroup16201630 + 1

        ReDim fsessv(indfsessv).Fields(11)
        fsessv(indfsessv).FieldsCount = 12
        fsessv(indfsessv).Type = 1620
        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = CDate(saisiefse(indfse1).datesaisie).ToString("yyyyMMddHHmm")
        fsessv(indfsessv).Fields(2) = facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed
        fsessv(indfsessv).Fields(3) = CInt(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).montantpaye * 100)

        ' The quantity goes out as a whole number, not in hundredths. CInt rounds half to even, so
        ' 2.5 becomes 2.
        fsessv(indfsessv).Fields(4) = CInt(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).quantite)
        fsessv(indfsessv).Fields(5) = CInt(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).prixunitaire * 100)
        fsessv(indfsessv).Fields(6) = CInt(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).baseremb * 100)
        fsessv(indfsessv).Fields(7) = CStr(CInt(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).tauxremb))
        fsessv(indfsessv).Fields(8) = CInt(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).rembamo * 100)


        ' Whatever utilisationSTS and dernieremiseenforme hold, field 9 is the complementary
        ' amount only when tpcomp is "O" or a DRE flag is set, and is empty otherwise.
        If utilisationSTS And Not dernieremiseenforme Then
            If facfse.ident.tpcomp = "O" Or facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Then
                fsessv(indfsessv).Fields(9) = CInt(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).rembcomp * 100)
            Else
                fsessv(indfsessv).Fields(9) = ""
            End If
        Else
            If facfse.ident.tpcomp = "O" Or facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Then
                fsessv(indfsessv).Fields(9) = CInt(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).rembcomp * 100)
            Else
                fsessv(indfsessv).Fields(9) = ""
            End If
        End If
        fsessv(indfsessv).Fields(10) = (Trim(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).qualifdep))
        fsessv(indfsessv).Fields(11) = CInt(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).mtm * 100)
        Return CShort(1)
    End Function


    ''' <summary>
    ''' Unlike mef_1620, quantity and per-unit amounts come from params. Each total is unit ×
    ''' quantity in hundredths. For example, rembamoUnitaire 0.35 with quantite 4 gives 140.
    ''' </summary>
    Public Function mef_1630(ByVal params As appel_1630) As Object

        Dim i As Short

        i = ajouteindfsessv(indfsessv)
        indfsessv = i

        nbgroup16201630 = nbgroup16201630 + 1

        ReDim fsessv(indfsessv).Fields(11)
        fsessv(indfsessv).FieldsCount = 12
        fsessv(indfsessv).Type = 1630

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = CDate(saisiefse(indfse1).datesaisie).ToString("yyyyMMddHHmm")
        fsessv(indfsessv).Fields(2) = Trim(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).presta_Renamed)
        fsessv(indfsessv).Fields(3) = CStr(params.quantite)

        ' The charged total is forced to 0 for qualifier "G" or a 100 abatement rate. Otherwise it
        ' is quantity × unit price, so 3 × 1.2 gives 360.
        If facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).qualifdep = "G" Or facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).tauxabat = 100 Then
            fsessv(indfsessv).Fields(4) = 0
        Else
            fsessv(indfsessv).Fields(4) = CInt(params.quantite * facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).prixunitaire * 100)
        End If

        fsessv(indfsessv).Fields(5) = CInt(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).prixunitaire * 100)
        fsessv(indfsessv).Fields(6) = CInt(params.baseRembUnitaire * params.quantite * 100)
        fsessv(indfsessv).Fields(7) = CStr(CInt(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).tauxremb))
        fsessv(indfsessv).Fields(8) = CInt(params.rembamoUnitaire * params.quantite * 100)
        fsessv(indfsessv).Fields(9) = CInt(params.rembcompUnitaire * params.quantite * 100)
        fsessv(indfsessv).Fields(10) = (Trim(facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).qualifdep))
        fsessv(indfsessv).Fields(11) = CInt(params.mtmUnitaire * params.quantite * 100)

        Return CShort(1)

    End Function

    ''' <summary>
    ''' A blank detail code adds no record and leaves indfsessv and the counter untouched, yet still
    ''' returns 1.
    ''' </summary>
    Public Function mef_1710(ByRef prestadetail As String) As Short

        If Trim(prestadetail) = "" Then
            Return 1
        End If

        Dim i As Short

        i = ajouteindfsessv(indfsessv)
        indfsessv = i

        nb17101720 = nb17101720 + 1

        ReDim fsessv(indfsessv).Fields(2)
        fsessv(indfsessv).FieldsCount = 2
        fsessv(indfsessv).Type = 1710
        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")

        ' The code is left-padded with zeros to 8 characters, so "1234" becomes "00001234".
        ' PadLeft never shortens a longer code.
        fsessv(indfsessv).Fields(1) = prestadetail.PadLeft(8, "0"c)


        Return 1

    End Function


    ''' <summary>
    ''' Only field 0 is filled. The other slots keep the default values left by ReDim. This record
    ''' shares nb17101720 with 1710 and 1730.
    ''' </summary>
    Public Function mef_1720() As Object

        Dim i As Short

        i = ajouteindfsessv(indfsessv)
        indfsessv = i


        nb17101720 = nb17101720 + 1

        ReDim fsessv(indfsessv).Fields(6)
        fsessv(indfsessv).FieldsCount = 6
        fsessv(indfsessv).Type = 1720

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")

        Return CShort(1)
    End Function

    ''' <summary>
    ''' Returns the amount paid on the line at indexPresta, plus the base of an immediately
    ''' following "ATL" line, plus the base of each auto-added item from index 1 up. For example, 10
    ''' + ATL 2 + prestaauto(1) 1.5 gives 13.5. The function only reads, and
    ''' ligne.prestfac(indexPresta) must exist.
    ''' </summary>
    Public Function getPrixUnitaireLPP(ByRef ligne As lignesaisie, indexPresta As Integer) As Double
        Dim pr As prestation_facturee = facfse.prest(ligne.prestfac(indexPresta))
        Dim prixUnitaire As Double = pr.montantpaye
        ' The bound check keeps the look-ahead at indexPresta + 1 inside prestfac when the line is
        ' the last one.
        If ligne.prestfac.Length > indexPresta + 1 Then
            If facfse.prest(ligne.prestfac(indexPresta + 1)).presta_Renamed = "ATL" Then
                prixUnitaire += facfse.prest(ligne.prestfac(indexPresta + 1)).baseremb
            End If
        End If
        If Not pr.prestaauto Is Nothing Then
            ' Index 0 of prestaauto is never added. An array whose upper bound is 0 contributes
            ' nothing.
            If UBound(pr.prestaauto) > 0 Then
                For i As Int16 = 1 To UBound(pr.prestaauto)
                    prixUnitaire += pr.prestaauto(i).baseremb
                Next
            End If
        End If

        Return prixUnitaire
    End Function

    Public Function mef_1730() As Object

        Dim i As Short

        i = ajouteindfsessv(indfsessv)
        indfsessv = i


        nb17101720 = nb17101720 + 1

        ReDim fsessv(indfsessv).Fields(11)
        fsessv(indfsessv).FieldsCount = 11
        fsessv(indfsessv).Type = 1730

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        ' detaildent is converted to an integer and zero-padded to 7 digits, so 42 becomes
        ' "0000042".
        fsessv(indfsessv).Fields(1) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent).ToString("0000000")
        fsessv(indfsessv).Fields(2) = "A"
        fsessv(indfsessv).Fields(3) = ""
        fsessv(indfsessv).Fields(4) = CDate(saisiefse(indfse1).datesaisie).ToString("yyyyMMddHHmm")
        fsessv(indfsessv).Fields(5) = ""
        fsessv(indfsessv).Fields(6) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire * 100)
        fsessv(indfsessv).Fields(7) = "1"

        ' Field 8 uses the combined price from getPrixUnitaireLPP for the same line, while fields
        ' 6 and 9 carry the line's own unit price.
        fsessv(indfsessv).Fields(8) = CInt(getPrixUnitaireLPP(saisiefse(indfse1), indfse2) * 100)


        fsessv(indfsessv).Fields(9) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prixunitaire * 100)
        fsessv(indfsessv).Fields(10) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye * 100)

        Return CShort(1)

    End Function

    Public Function mef_1810() As Object

        Dim i As Short

        i = ajouteindfsessv(indfsessv)
        indfsessv = i


        nbgroup18xx = nbgroup18xx + 1

        ReDim fsessv(indfsessv).Fields(1)
        fsessv(indfsessv).FieldsCount = 2
        fsessv(indfsessv).Type = 1810
        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")

        ' An empty rmo is sent as "HR".
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rmo <> "" Then
            fsessv(indfsessv).Fields(1) = (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rmo)
        Else
            fsessv(indfsessv).Fields(1) = "HR"
        End If


        Return CShort(1)

    End Function

    Public Function mef_1820() As Object

        nbgroup18xx = nbgroup18xx + 1
        Dim i As Short

        i = ajouteindfsessv(indfsessv)
        indfsessv = i

        ReDim fsessv(indfsessv).Fields(1)
        fsessv(indfsessv).FieldsCount = 2
        fsessv(indfsessv).Type = 1820
        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")

        ' A codjustif of 999 is sent as "R". Any other value is sent as its number in text.
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).codjustif <> 999 Then
            fsessv(indfsessv).Fields(1) = CStr(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).codjustif)
        Else
            fsessv(indfsessv).Fields(1) = "R"
        End If
        Return CShort(1)

    End Function

End Module
End Namespace
