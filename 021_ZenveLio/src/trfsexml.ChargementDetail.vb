' Copies per-line detail values read from XML into the prestations of the invoice being built, and
' works out the invoice's no-Vitale situation code. chargedetailxml walks the prestation indices
' of one saisiefse entry and overwrites fields of the matching facfse.prest items. The XML arrays
' are read one entry further on (indice + 1) and from index 1 (j + 1). chargerssvitalexml takes a
' numeric situation straight from patientxml, or else builds one from a libellevitale table
' lookup. Both report bad input with MsgBox, and the function returns -1 on error and 0 on
' success.
Option Compare Text

Imports Teleservices

Namespace ZenveLio
Partial Module trfsexml

    ''' <summary>
    ''' The loop stops at the first zero in prestfac, so prestation indices must be packed from
    ''' position 0. Each field is copied only while j is below its own XML count. For example, a
    ''' count of 2 fills lines j = 0 and j = 1 and leaves later lines untouched.
    ''' </summary>
    Public Sub chargedetailxml(ByRef indice As Object)
        Dim xp As Integer
        For j As Short = 0 To MAX_LIGNES
            If saisiefse(indice).prestfac(j) = 0 Then Exit For
            If inddetailxml(indice + 1) > 0 Then
                If j < inddetailxml(indice + 1) Then
                    ' An invalid detail is not kept: the user is told, and the field is blanked
                    ' rather than left with its old value.
                    If controleprestadetCCAM(saisiexml(indice + 1).detail(j + 1)) Then
                        facfse.prest(saisiefse(indice).prestfac(j)).detaildent = saisiexml(indice + 1).detail(j + 1)
                    Else
                        MsgBox("Prestation Détaillée invalide : " + saisiexml(indice + 1).detail(j + 1) + " ... supprimée ...")
                        facfse.prest(saisiefse(indice).prestfac(j)).detaildent = ""
                    End If
                End If
            End If
            If indqdxml(indice + 1) > 0 Then
                If j < indqdxml(indice + 1) Then
                    facfse.prest(saisiefse(indice).prestfac(j)).qualifdep = saisiexml(indice + 1).qd(j + 1)
                End If
            End If
            If indcpxml(indice + 1) > 0 Then
                If j < indcpxml(indice + 1) Then
                    facfse.prest(saisiefse(indice).prestfac(j)).complementp = saisiexml(indice + 1).cp(j + 1)
                End If
            End If
            If indprixxml(indice + 1) > 0 Then
                If j < indprixxml(indice + 1) Then
                    ' Only a positive XML price overrides, so a zero or missing price keeps the
                    ' existing montantpaye.
                    If saisiexml(indice + 1).prix(j + 1) > 0 Then facfse.prest(saisiefse(indice).prestfac(j)).montantpaye = saisiexml(indice + 1).prix(j + 1)
                End If
            End If
            If indepxml(indice + 1) > 0 Then
                If j < indepxml(indice + 1) Then
                    facfse.prest(saisiefse(indice).prestfac(j)).ep = saisiexml(indice + 1).ep(j + 1)
                End If
            End If
            If inddatepxml(indice + 1) > 0 Then
                If j < inddatepxml(indice + 1) Then
                    facfse.prest(saisiefse(indice).prestfac(j)).datep = saisiexml(indice + 1).datep(j + 1)
                End If
            End If
            If indqtexml(indice + 1) > 0 Then
                If j < indqtexml(indice + 1) Then
                    facfse.prest(saisiefse(indice).prestfac(j)).quantite = saisiexml(indice + 1).qte(j + 1)
                End If
            End If
            If indjustxml(indice + 1) > 0 Then
                If j < indjustxml(indice + 1) Then
                    ' An empty justification leaves the existing code in place. The target field
                    ' depends on whether the prestation is CCAM.
                    If saisiexml(indice + 1).just(j + 1) <> "" Then
                        If facfse.prest(saisiefse(indice).prestfac(j)).prestaCCAM Then
                            facfse.prest(saisiefse(indice).prestfac(j)).codjustifCCAM = saisiexml(indice + 1).just(j + 1)
                        Else
                            facfse.prest(saisiefse(indice).prestfac(j)).codjustif = saisiexml(indice + 1).just(j + 1)
                        End If
                    End If
                End If
            End If
            If indactccamxml(indice + 1) > 0 Then
                If j < indactccamxml(indice + 1) Then
                    ' The activity, phase, association, exceptional-refund and modifier fields are
                    ' set only on CCAM prestations and are ignored otherwise.
                    If facfse.prest(saisiefse(indice).prestfac(j)).prestaCCAM Then
                        facfse.prest(saisiefse(indice).prestfac(j)).activiteCCAM = saisiexml(indice + 1).actccam(j + 1)
                    End If
                End If
            End If
            If indptccamxml(indice + 1) > 0 Then
                If j < indptccamxml(indice + 1) Then
                    If facfse.prest(saisiefse(indice).prestfac(j)).prestaCCAM Then
                        facfse.prest(saisiefse(indice).prestfac(j)).phasetraitementCCAM = saisiexml(indice + 1).ptccam(j + 1)
                    End If
                End If
            End If
            If indassccamxml(indice + 1) > 0 Then
                If j < indassccamxml(indice + 1) Then
                    If facfse.prest(saisiefse(indice).prestfac(j)).prestaCCAM Then
                        facfse.prest(saisiefse(indice).prestfac(j)).associationCCAM = saisiexml(indice + 1).assccam(j + 1)
                    End If
                End If
            End If
            If indreccamxml(indice + 1) > 0 Then
                If j < indreccamxml(indice + 1) Then
                    If facfse.prest(saisiefse(indice).prestfac(j)).prestaCCAM Then
                        facfse.prest(saisiefse(indice).prestfac(j)).remboursementexceptionnelCCAM = saisiexml(indice + 1).reccam(j + 1)
                    End If
                End If
            End If
            If indmodccamxml(indice + 1) > 0 Then
                If j < indmodccamxml(indice + 1) Then
                    If facfse.prest(saisiefse(indice).prestfac(j)).prestaCCAM Then
                        ' The modifier string is split one character per slot, starting at
                        ' modAMO(1). For example, "AB" sets modAMO(1) = "A" and modAMO(2) = "B",
                        ' and later slots keep their values.
                        xp = Len(saisiexml(indice + 1).modCCAM(j + 1))
                        For i = 1 To xp
                            facfse.prest(saisiefse(indice).prestfac(j)).modCCAM.modAMO(i) = Mid(saisiexml(indice + 1).modCCAM(j + 1), i, 1)
                        Next
                        CC13(saisiefse(indice).datesaisie, facfse.prest(saisiefse(indice).prestfac(j)).modCCAM, 4)
                    End If
                End If
            End If
            ' This runs once per prestation line, after the XML fields are applied and before the
            ' floor check below.
            BC99_XML(indice, situcps(situec).Fields(12), CDate(saisiefse(indice).datesaisie))
            ' The paid amount is raised to at least the reimbursement base. For example, paid 20
            ' with base 23 becomes 23, while paid 30 stays 30.
            If facfse.prest(saisiefse(indice).prestfac(j)).montantpaye < facfse.prest(saisiefse(indice).prestfac(j)).baseremb Then facfse.prest(saisiefse(indice).prestfac(j)).montantpaye = facfse.prest(saisiefse(indice).prestfac(j)).baseremb
        Next
    End Sub
    Public Function chargerssvitalexml() As Integer
        ' A non-empty situation takes priority over the label lookup, but it must be numeric or
        ' the function fails with -1.
        If patientxml.situationssvitale <> "" Then
            If (IsNumeric(patientxml.situationssvitale)) Then
                facfse.ident.situationsansvitale = patientxml.situationssvitale
            Else
                MsgBox("Situation invalide en mode sans VITALE")
                Return -1
            End If
        Else
            ' The label is passed as a query parameter, trimmed, instead of being concatenated
            ' into the SQL.
            sqlstr = "PARAMETERS plibelle Text(255); select * from libellevitale where libelle=[plibelle]"
            Dim rsvit As DAO.Recordset
            Dim qdvit As DAO.QueryDef = bdd.CreateQueryDef("", sqlstr)
            qdvit.Parameters("plibelle").Value = Trim(patientxml.libellevitale)
            rsvit = qdvit.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            ' EOF and BOF both true means no matching row. Both the recordset and the query
            ' definition are closed before returning -1.
            If rsvit.EOF And rsvit.BOF Then
                MsgBox(" libellé vitale inconnu en mode sans VITALE")
                rsvit.Close()
                qdvit.Close()
                Return -1
            End If
            ' An empty couvertequiv falls back to the fixed code "00100".
            If videsinull(rsvit.Fields("couvertequiv")) = "" Then
                facfse.ident.situationsansvitale = "00100"
            Else
                ' Builds five characters from the first character of couvertequiv zero-padded to
                ' 5, the Vitale regime code padded to 2, and the last two padded characters. For
                ' example, couvertequiv "123" becomes "00123"; with regime "1" the result is "0" +
                ' "01" + "23" = "00123".
                facfse.ident.situationsansvitale = Left(videsinull(rsvit.Fields("couvertequiv")).PadLeft(5, "0"), 1) + _
                videsinothing(VITALE.assure.Fields(VITALE_CODE_REGIME)).PadLeft(2, "0") + _
                Right(videsinull(rsvit.Fields("couvertequiv")).PadLeft(5, "0"), 2)
            End If
            rsvit.Close()
            qdvit.Close()
        End If
        Return 0
    End Function
End Module
End Namespace
