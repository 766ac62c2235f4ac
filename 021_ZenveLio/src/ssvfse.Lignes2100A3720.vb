' Builds fixed-layout records in the shared fsessv array for the act picked by
' saisiefse(indfse1).prestfac(indfse2) inside facfse.prest. Each mef_ function that writes a
' record first grows the array through ajouteindfsessv, which sets indfsessv to the new slot. It
' then sizes Fields, sets FieldsCount to the element count and Type to the record code, and puts
' noprest as four digits in Fields(0). Callers must set indfse1, indfse2, noprest and facfse
' before calling. Option Compare Text makes every string comparison here case-insensitive, so "hn"
' matches "HN" and "a" matches Case "A".
Option Compare Text

Namespace ZenveLio
Partial Public Module ssvfse

    Public Function mef_2100() As Short

        Dim Ind As Short

        ' nbgroup2100 is incremented only here, so it counts the 2100 records added.
        nbgroup2100 = nbgroup2100 + 1
        indfsessv = ajouteindfsessv(indfsessv)
        ' ReDim Fields(12) gives indices 0 to 12, which is 13 elements and matches FieldsCount;
        ' the same upper bound plus one rule holds for every record below.
        ReDim fsessv(indfsessv).Fields(12)
        fsessv(indfsessv).FieldsCount = 13
        fsessv(indfsessv).Type = 2100

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta)
        fsessv(indfsessv).Fields(2) = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).extensionCCAM)
        fsessv(indfsessv).Fields(3) = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).activiteCCAM)
        fsessv(indfsessv).Fields(4) = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).phasetraitementCCAM)
        ' The four AMO modifiers are copied untrimmed, one per field, unlike the trimmed CCAM
        ' codes around them.
        fsessv(indfsessv).Fields(5) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).modCCAM.modAMO(1)
        fsessv(indfsessv).Fields(6) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).modCCAM.modAMO(2)
        fsessv(indfsessv).Fields(7) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).modCCAM.modAMO(3)
        fsessv(indfsessv).Fields(8) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).modCCAM.modAMO(4)
        fsessv(indfsessv).Fields(9) = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).associationCCAM)
        fsessv(indfsessv).Fields(10) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).remboursementexceptionnelCCAM
        ' Only a value of exactly one space is turned into an empty field; longer blank runs are
        ' kept as they are.
        If fsessv(indfsessv).Fields(10) = " " Then
            fsessv(indfsessv).Fields(10) = ""
        End If
        fsessv(indfsessv).Fields(11) = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).supplementchargeCCAM)
        ' Fields(12) starts unset after the ReDim, and the loop appends each non-blank trimmed AMC
        ' modifier. For example, "A", " ", "F" and "" give "AF".
        For Ind = 1 To 4
            If Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).modCCAM.modAMC(Ind)) <> "" Then fsessv(indfsessv).Fields(12) = fsessv(indfsessv).Fields(12) & Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).modCCAM.modAMC(Ind))
        Next

        Return 1

    End Function

    Public Function mef_2200() As Short

        Dim ind As Integer

        ' No 2200 record is added when detaildent is blank, yet the function still returns 1.
        If Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent) <> "" Then

            indfsessv = ajouteindfsessv(indfsessv)
            ReDim fsessv(indfsessv).Fields(16)
            fsessv(indfsessv).FieldsCount = 17
            fsessv(indfsessv).Type = 2200

            fsessv(indfsessv).Fields(0) = noprest.ToString("0000")

            ' detaildent is read as 16 slots of three characters, of which the first two are used,
            ' at positions 1, 4, 7 and so on up to 46.
            For ind = 1 To 16
                ' Val turns the two characters into a number and "00" pads it, so "5 " gives "05".
                ' A slot that is zero, non-numeric or beyond the end of the string (Mid returns
                ' "") gives "00", which is stored as an empty field. For "11 12 ", slot 1 is "11",
                ' slot 2 is "12" and slots 3 to 16 are empty.
                If Val(Mid(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent, (ind - 1) * 3 + 1, 2)).ToString("00") <> "00" Then
                    fsessv(indfsessv).Fields(ind) = Val(Mid(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent, (ind - 1) * 3 + 1, 2)).ToString("00")
                Else
                    fsessv(indfsessv).Fields(ind) = ""
                End If
            Next
        End If

        Return 1

    End Function

    Public Function mef_3470() As Short

        indfsessv = ajouteindfsessv(indfsessv)
        ReDim fsessv(indfsessv).Fields(2)
        fsessv(indfsessv).FieldsCount = 3
        fsessv(indfsessv).Type = 3470

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        ' CDate throws if datesaisie is not a valid date. Both tariff contexts are looked up for
        ' the same entry date.
        fsessv(indfsessv).Fields(1) = contextetarifairePS(CDate(saisiefse(indfse1).datesaisie))
        fsessv(indfsessv).Fields(2) = contextetarifaireBS(CDate(saisiefse(indfse1).datesaisie))

        Return 1

    End Function

    Public Function mef_3530(ByRef Num As Object) As Short

        indfsessv = ajouteindfsessv(indfsessv)
        ReDim fsessv(indfsessv).Fields(1)
        fsessv(indfsessv).FieldsCount = 2
        fsessv(indfsessv).Type = 3530

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        ' Num is passed as Object and used directly as the index into forcageCCAM, giving a single
        ' forced value per call.
        fsessv(indfsessv).Fields(1) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).forcageCCAM(Num)

        Return 1

    End Function

    ''' <summary>
    ''' The indfse1 and indfse2 parameters are used here in place of the outer values read by the
    ''' other functions. Depending on the branch, a call adds zero to three 3710 records.
    ''' </summary>
    Public Function mef_3710(ByRef modeCalculSTS As Boolean, ByRef indfse1 As Short, ByRef indfse2 As Short) As Object

        Dim ind As Integer
        Dim concat As String

        ' This branch covers CMU or STSidentModule "U" only in STS calculation mode; every other
        ' case, including CMU without that mode, goes to the Else branch.
        If (facfse.ident.topcmu Or facfse.ident.STSidentModule = "U") And modeCalculSTS Then

            concat = Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta)
            If estforfaitdentaireCMU(concat) Then

                indfsessv = ajouteindfsessv(indfsessv)

                ReDim fsessv(indfsessv).Fields(4)
                fsessv(indfsessv).FieldsCount = 5
                fsessv(indfsessv).Type = 3710
                fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                fsessv(indfsessv).Fields(1) = "011"
                fsessv(indfsessv).Fields(2) = "1"
                fsessv(indfsessv).Fields(3) = "1"
                ' The amount paid is scaled to hundredths and padded to at least three digits, so
                ' 12.5 gives "1250" and 0.5 gives "050".
                fsessv(indfsessv).Fields(4) = (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye * 100).ToString("000")
            Else
                If Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta) = "HN" Then
                    If modeCalculSTS Then
                        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).FormuleSTSacte.Type <> 0 Then
                            indfsessv = ajouteindfsessv(indfsessv)
                            ' The act's stored formula record replaces the new slot whole, and
                            ' then its first two fields are left-padded with zeros, so "12"
                            ' becomes "0012" and "52" becomes "052".
                            fsessv(indfsessv) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).FormuleSTSacte
                            fsessv(indfsessv).Fields(0) = fsessv(indfsessv).Fields(0).PadLeft(4, "0")
                            fsessv(indfsessv).Fields(1) = fsessv(indfsessv).Fields(1).PadLeft(3, "0")
                        End If
                    End If
                Else
                        ' Dental care is tested on presta for non-CCAM acts and on
                        ' regroupementCCAM for CCAM acts.
                        If (facfse.ident.ACScontratTPI <> "") And ((Not facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM And estsoinsdentaires(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta)) Or (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM And estsoinsdentaires(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).regroupementCCAM))) Then

                            indfsessv = ajouteindfsessv(indfsessv)

                            ReDim fsessv(indfsessv).Fields(4)
                            fsessv(indfsessv).FieldsCount = 5
                            fsessv(indfsessv).Type = 3710
                            fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                            fsessv(indfsessv).Fields(1) = "02A"
                            fsessv(indfsessv).Fields(2) = "1"
                            fsessv(indfsessv).Fields(3) = "3"
                        ' Fields(4) is set only for contracts A, B or C; any other contract letter
                        ' leaves it unset. The numeric literals are converted to the same text as
                        ' the quoted ones used in the Else branch.
                        Select Case facfse.ident.ACScontratTPI
                            Case "A"
                                fsessv(indfsessv).Fields(4) = 12500
                            Case "B"
                                fsessv(indfsessv).Fields(4) = 22500
                            Case "C"
                                fsessv(indfsessv).Fields(4) = 30000
                        End Select
                    Else

                        ' Acts that are not dental, or any act when no ACS contract is set, get
                        ' the short three-field "052" record.
                        indfsessv = ajouteindfsessv(indfsessv)

                        ReDim fsessv(indfsessv).Fields(2)
                        fsessv(indfsessv).FieldsCount = 3
                        fsessv(indfsessv).Type = 3710
                        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                        fsessv(indfsessv).Fields(1) = "052"
                        fsessv(indfsessv).Fields(2) = "0"
                    End If
                End If
            End If

        Else

            If (facfse.ident.encoursXml) And (modeCalculSTS) Then
                ' An XML invoice formula is used only when the act has no formula of its own, and
                ' CInt throws if stsFormuleXML is not numeric. For example, "52" becomes "052".
                If facfse.ident.stsFormuleXML <> "" And facfse.prest(saisiefse(indfse1).prestfac(indfse2)).FormuleSTSacte.Type = 0 Then

                    indfsessv = ajouteindfsessv(indfsessv)

                    ReDim fsessv(indfsessv).Fields(2)
                    fsessv(indfsessv).FieldsCount = 3
                    fsessv(indfsessv).Type = 3710
                    fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                    fsessv(indfsessv).Fields(1) = CInt(facfse.ident.stsFormuleXML).ToString("000")
                    fsessv(indfsessv).Fields(2) = "0"
                End If
                ' trfsexml is indexed from 1, hence indfse1 + 1 and indfse2 + 1. The check
                ' confirms that the XML entry holds a formula for this act before it is read. This
                ' record can be added in the same call as the one above.
                If trfsexml.indformulexml(indfse1 + 1) > indfse2 Then
                    If CInt(trfsexml.saisiexml(indfse1 + 1).formule(indfse2 + 1)).ToString("000") = "052" And facfse.prest(saisiefse(indfse1).prestfac(indfse2)).FormuleSTSacte.Type = 0 Then

                        indfsessv = ajouteindfsessv(indfsessv)

                        ReDim fsessv(indfsessv).Fields(2)
                        fsessv(indfsessv).FieldsCount = 3
                        fsessv(indfsessv).Type = 3710
                        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                        fsessv(indfsessv).Fields(1) = CInt(trfsexml.saisiexml(indfse1 + 1).formule(indfse2 + 1)).ToString("000")
                        fsessv(indfsessv).Fields(2) = "0"
                    End If
                End If
            End If

            ' This block runs after the XML block, so it can add a further record for the same
            ' act.
            If modeCalculSTS Then

                If (facfse.ident.ACScontratTPI <> "") And (facfse.ident.tpcoordonne) Then
                    If (Not facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM And estsoinsdentaires(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta)) Or (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM And estsoinsdentaires(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).regroupementCCAM)) Then

                        indfsessv = ajouteindfsessv(indfsessv)

                        ReDim fsessv(indfsessv).Fields(4)
                        fsessv(indfsessv).FieldsCount = 5
                        fsessv(indfsessv).Type = 3710
                        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                        fsessv(indfsessv).Fields(1) = "02A"
                        fsessv(indfsessv).Fields(2) = "1"
                        fsessv(indfsessv).Fields(3) = "3"
                        Select Case facfse.ident.ACScontratTPI
                            Case "A"
                                fsessv(indfsessv).Fields(4) = "12500"
                            Case "B"
                                fsessv(indfsessv).Fields(4) = "22500"
                            Case "C"
                                fsessv(indfsessv).Fields(4) = "30000"
                        End Select

                    Else
                        indfsessv = ajouteindfsessv(indfsessv)

                        ReDim fsessv(indfsessv).Fields(2)
                        fsessv(indfsessv).FieldsCount = 3
                        fsessv(indfsessv).Type = 3710
                        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                        fsessv(indfsessv).Fields(1) = "052"
                        fsessv(indfsessv).Fields(2) = "0"
                    End If

                Else
                    ' An invoice-level formula applies only to acts without their own formula.
                    If facfse.ident.FormuleSTSfacture.Type > 0 And facfse.prest(saisiefse(indfse1).prestfac(indfse2)).FormuleSTSacte.Type = 0 Then

                        indfsessv = ajouteindfsessv(indfsessv)

                        ' The record gets one more element than the invoice formula has fields,
                        ' because noprest is inserted first. For example, an invoice formula of
                        ' "52", "1", "x" (FieldsCount 3) gives noprest, "052", "1", "x" with
                        ' FieldsCount 4.
                        ReDim fsessv(indfsessv).Fields(facfse.ident.FormuleSTSfacture.FieldsCount)
                        fsessv(indfsessv).Type = 3710
                        fsessv(indfsessv).FieldsCount = facfse.ident.FormuleSTSfacture.FieldsCount + 1
                        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                        fsessv(indfsessv).Fields(1) = CInt(facfse.ident.FormuleSTSfacture.Fields(0)).ToString("000")

                        ' Invoice fields from index 1 onward are shifted up by one to follow the
                        ' inserted noprest.
                        For ind = 1 To facfse.ident.FormuleSTSfacture.FieldsCount - 1
                            fsessv(indfsessv).Fields(ind + 1) = facfse.ident.FormuleSTSfacture.Fields(ind)
                        Next
                    Else
                        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).FormuleSTSacte.Type <> 0 Then

                            indfsessv = ajouteindfsessv(indfsessv)

                            fsessv(indfsessv) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).FormuleSTSacte
                            ' Unlike the PadLeft used in the CMU branch, CInt here throws if the
                            ' stored act number is not numeric.
                            fsessv(indfsessv).Fields(0) = CInt(fsessv(indfsessv).Fields(0)).ToString("0000")
                        End If
                    End If
                End If
            End If

        End If

        ' The function is declared As Object but always gives back the Short 1.
        Return CShort(1)

    End Function

    Public Function mef_3720(ByRef modeCalculSTS As Boolean) As Short
        ' No record is added and modeCalculSTS is not read; the caller gets 1.
        Return 1
    End Function

End Module
End Namespace
