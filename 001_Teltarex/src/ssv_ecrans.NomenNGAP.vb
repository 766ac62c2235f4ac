' Packs the NGAP acts and supplements held in prestation slots into one separator-delimited
' nomenclature string, and unpacks such a string back into facfse.prest and the DecSP1 and
' SP_TdecSais arrays. CompNomenNGAP reads the slots passed in, plus the complement of
' facfse.prest(1). It writes a display name, a count with one name/coefficient/amount entry per
' unit, the complement and qualifier indexes, and then the ID and IK-type supplements with amounts
' in cents. DecompNomenNGAP reads fields group by group with Extr and keeps CCAM acts where they
' sit. It places NGAP acts and supplements in the free slots around them, so CCAM acts must
' already be in facfse.prest to be passed over.
Option Compare Text
Option Strict Off
Option Explicit On

Imports ZenveLio
Imports Teleservices
Imports Microsoft.VisualBasic.Compatibility
Partial Module ssv_ecrans

    ''' <summary>
    ''' Builds the readable name from slot 1 unless the caller supplies one, then appends each
    ''' filled slot from 2 to 10. Because sNomNomen is ByRef, the caller's variable receives the
    ''' extended name.
    ''' </summary>
    Function CompNomenNGAP(ByRef fse_prestation() As prestation_facturee, Optional ByRef afficheKM As Boolean = False, Optional ByRef sNomNomen As String = "") As String
        Dim sNomPresta As String
        Dim presta_en_cours As Short
        Dim detail_nomen As String
        Dim i As Short
        Dim j As Long
        Dim Tarif As Integer
        Dim Tarif_presta As Integer
        Dim quantite_presta As Short
        Dim indice As Short
        Dim nom_prestation As String
        Dim nombre_presta As String
        Dim z As Object

        Dim qualifdep As String

        ' The complement is taken from the global facfse.prest(1), left-trimmed, and joined with
        ' the trimmed qualifier to form a suffix for the name.
        If facfse.prest(1).complementp.Length > 0 Then
            sNomPresta = LTrim(facfse.prest(1).complementp)
        End If

        If Trim(fse_prestation(1).qualifdep).Length > 0 Then
            sNomPresta = sNomPresta & Trim(fse_prestation(1).qualifdep)
        End If

        Dim non_identifie As Boolean = False
        Dim presta_a_ne_pas_afficher As String = ""

        ' A name equal to either status label is kept as it is. An empty name becomes slot 1's
        ' name, then the suffix, then any coefficient that is positive and not 1, e.g. AMI with no
        ' suffix and coefficient 4 gives AMI4.
        If sNomNomen <> "Consultation en attente" And sNomNomen <> "Consultation annulée" Then
            'Ajout du cas ou la consultation ou visite à domicile est saisie après l'acte
            If sNomNomen = "" Then
                If fse_prestation(1).presta_Renamed <> "" Then
                    sNomNomen = fse_prestation(1).presta_Renamed
                    If sNomPresta <> "" Then
                        sNomNomen = sNomNomen & sNomPresta
                    End If
                    If fse_prestation(1).coefficient <> 1 And fse_prestation(1).coefficient > 0 Then
                        sNomNomen = sNomNomen & fse_prestation(1).coefficient
                    End If
                End If
            End If
        End If

        For presta_en_cours = 2 To 10
            If fse_prestation(presta_en_cours).num_prestation > 0 Then
                nom_prestation = ""
                ' Number 500 marks a custom prestation whose name is stored in the slot itself.
                ' Any other number is looked up in PrestationNgap for its nom field.
                If fse_prestation(presta_en_cours).num_prestation = 500 Then
                    nom_prestation = fse_prestation(presta_en_cours).presta_Renamed
                Else
                    SelEnrTb(fse_prestation(presta_en_cours).num_prestation, PrestationNgap, IdErreurSelEnrTbMessageEtEnr0, "")
                    nom_prestation = PrestationNgap.Fields("nom").Value
                End If
                nombre_presta = fse_prestation(presta_en_cours).quantite
                ' With afficheKM the quantity, passed through Val, goes before the name and no
                ' coefficient is shown, e.g. 12 and IK give " + 12IK".
                If afficheKM = True Then
                    sNomNomen = sNomNomen & " + " & Val(nombre_presta) & nom_prestation
                Else
                    sNomNomen = sNomNomen & " + " & nom_prestation
                    If fse_prestation(presta_en_cours).coefficient <> 1 And fse_prestation(presta_en_cours).coefficient > 0 Then
                        sNomNomen = sNomNomen & fse_prestation(presta_en_cours).coefficient
                    End If
                End If
            Else  '(message Z. Si presta consultation ou visite non traitée)

            End If
        Next

        ' The first group is the composed name and then slot 1's own name, each closed by Sep1.
        CompNomenNGAP = Sep1 & sNomNomen & Sep1 & fse_prestation(1).presta_Renamed & Sep1

        detail_nomen = sep0
        indice = 0
        presta_en_cours = 0
        ' Slots for which TypeActe returns 1 are the supplements written at the end. Here only the
        ' other non-CCAM slots become per-unit entries.
        For presta_en_cours = 0 To 100
            ' On ne tient pas compte des cotations et taux d'honoraire, on ne traite que les prestas NGAP
            If fse_prestation(presta_en_cours).num_prestation > 0 And TypeActe(presta_en_cours, "", Nothing) <> 1 And Not fse_prestation(presta_en_cours).prestaCCAM Then
                ' Amounts are held in cents. A quantity of 0 counts as 1, so the division below is
                ' never by zero.
                Tarif = Val(fse_prestation(presta_en_cours).montantpaye * 100)
                quantite_presta = Val(fse_prestation(presta_en_cours).quantite)
                If quantite_presta = 0 Then quantite_presta = 1
                ' The per-unit share is rounded to an Integer and the last unit takes what is
                ' left, so the entries add up to the paid amount: 10.00 for 3 units is 1000 cents,
                ' giving 333, 333 and then 334 for the last.
                Tarif_presta = Tarif / quantite_presta
                For i = 1 To quantite_presta
                    detail_nomen = detail_nomen & fse_prestation(presta_en_cours).presta_Renamed & sep0
                    detail_nomen = detail_nomen & fse_prestation(presta_en_cours).coefficient & sep0
                    If i = quantite_presta Then ' c'est la derniere presta => montant positionné a reste du
                        detail_nomen = detail_nomen & Tarif & sep0
                    Else
                        detail_nomen = detail_nomen & Tarif_presta & sep0
                        Tarif = Tarif - Tarif_presta
                    End If
                    indice = indice + 1
                Next i
            End If
        Next presta_en_cours
        ' One extra separator is added after the entries for each filled non-CCAM slot,
        ' supplements included.
        For presta_en_cours = 0 To 100
            If fse_prestation(presta_en_cours).num_prestation > 0 And Not fse_prestation(presta_en_cours).prestaCCAM Then ' On ne traite que les prestas NGAP
                detail_nomen = detail_nomen & sep0
            End If
        Next presta_en_cours

        ' indice, the number of per-unit entries, comes before them so the reader knows how many
        ' to take.
        CompNomenNGAP = CompNomenNGAP & sep0 & VB6.Format(indice) & detail_nomen & Sep1

        ' The complement index is followed by a fixed 0 field.
        CompNomenNGAP = CompNomenNGAP & sep0 & getIndexComplement(fse_prestation(1).complementp) & sep0 & "0" & sep0 & Sep1

        qualifdep = getIndexQualificatif(fse_prestation(1).qualifdep) 'Modif recup indice ->Valeur en double
        CompNomenNGAP = CompNomenNGAP & qualifdep & Sep1

        ' On traite toutes les prestas de la fse
        For presta_en_cours = 0 To 100
            ' Declared inside the loop with an initializer, so it is reset on each pass and a type
            ' from an earlier slot does not carry over.
            Dim Type_Acte As String = ""
            ' An ID supplement is written as its number and amount in cents. IK, IKM and IKS add
            ' the quantity between those two fields, and any other supplement type is not written.
            If fse_prestation(presta_en_cours).num_prestation > 0 And TypeActe(presta_en_cours, "", Type_Acte) = 1 And Not fse_prestation(presta_en_cours).prestaCCAM Then
                If Type_Acte = "ID" Then
                    CompNomenNGAP = CompNomenNGAP & sep0 & fse_prestation(presta_en_cours).num_prestation & sep0 & fse_prestation(presta_en_cours).montantpaye * 100 & sep0
                Else
                    If Type_Acte = "IK" Or Type_Acte = "IKM" Or Type_Acte = "IKS" Then
                        CompNomenNGAP = CompNomenNGAP & sep0 & fse_prestation(presta_en_cours).num_prestation & sep0 & fse_prestation(presta_en_cours).quantite & sep0 & fse_prestation(presta_en_cours).montantpaye * 100 & sep0
                    End If
                End If
            End If
        Next presta_en_cours

    End Function

    ''' <summary>
    ''' Returns the number of NGAP acts read and reports through nombre_complements how many
    ''' supplements were loaded. Fields are taken from the copy s0, not from s itself.
    ''' </summary>
    Function DecompNomenNGAP(ByRef s As String, ByRef nombre_complements As Integer, Optional ByRef NotNomNomen As Boolean = False, Optional ByRef NotExtractQualif As Boolean = False) As Integer
        Dim sTT As String
        Dim i As Short
        Dim sNumCompl As String
        Dim sTotalComplement As String
        Dim sNomCompl As String
        Dim sTarifCompl As String
        Dim s0 As String
        Dim s1 As String
        Dim s2 As String
        Dim iNCompl As Integer
        Dim complement As Integer
        Dim iNumCompl As Integer
        Dim iNombre_complements As Integer
        Dim NumQualif As Short
        Dim iNumPrest As Integer
        Dim Prest_en_cours As Short
        Dim str_date As String = ""

        listeDatesActes.Clear()

        s0 = s
        ' The first field is the nomenclature name. With NotNomNomen it is read and dropped, so
        ' the global nom_nomenclature keeps its value.
        If NotNomNomen Then
            sTT = Extr(s0, 0)
        Else
            nom_nomenclature = Extr(s0, 0)
        End If

        'on retire et stocke la date de l'acte
        str_date = Extr(s0, 0)

        ' This group starts with the act count, and the acts follow inside the same group.
        sTT = Extr(s0, 0)
        sNumCompl = Extr(sTT, 0)
        iNCompl = Val(sNumCompl)

        prest_en_cours = 0
        ' Every non-CCAM slot from 1 to 100 is emptied so that only CCAM acts remain before the
        ' NGAP acts are placed.
        For i = 1 To 100
            If facfse.prest(i).prestaCCAM = False Then
                facfse.prest(i).num_prestation = 0
            End If
        Next i
        flg_depassement = False
        ' The act count, read as a string, is added to NDecSP1, and DecSP1 is grown to that bound
        ' with its contents kept.
        NDecSP1 = sNumCompl + NDecSP1
        SP_NdecSais = NDecSP1
        ReDim Preserve DecSP1(0 To NDecSP1)

        i = 1
        For prest_en_cours = 1 To Val(sNumCompl)
            ' 01/10/2014 : correction de l'erreur de numeros d'actes NGAP en double = rajout des actes CCAM
            While facfse.prest(i).prestaCCAM And facfse.prest(i).num_prestation > 0
                i = i + 1
            End While

            ' prestfac is zero-based, so slot i is recorded at index i - 1.
            saisiefse(0).prestfac(i - 1) = i
            chargeActeNGAP(i, Extr(sTT, 0), sTT)
            i = i + 1
        Next prest_en_cours

        sTT = Extr(s0, 0)

        ' The complement field is turned back into its value and copied to DecSP1(0).
        facfse.prest(1).complementp = Trim(getValeurQualificatif(ExtrNum(sTT, 0)))
        DecSP1(0).complement_prest = facfse.prest(1).complementp

        iNumPrest = zerosivide(Extr(sTT, 0))

        ' For AME cases, or when the caller asks, the qualifier field is still read so the next
        ' group lines up, but it is not stored.
        If NotExtractQualif = True Or facfse.ident.en_AME = True Then
            NumQualif = ExtrNum(s0, 0)
        Else
            facfse.prest(1).qualifdep = Trim(getValeurQualificatif(ExtrNum(s0, 0)))
            DecSP1(0).qualif_depense = facfse.prest(1).qualifdep
        End If

        ' Supplements start at the slot after the last NGAP act and, like acts, skip CCAM slots.
        ' At most four entries are read, and an empty or "0" name is passed over.
        iNumCompl = i
        sTT = Extr(s0, 0)
        For iNumPrest = 0 To 3
            sNomCompl = Extr(sTT, 0)
            If sNomCompl.Length > 0 Then
                If sNomCompl <> "0" Then
                    While facfse.prest(iNumCompl).prestaCCAM And facfse.prest(iNumCompl).num_prestation > 0
                        iNumCompl = iNumCompl + 1
                    End While
                    ' A numeric name is a prestation number. Any other text becomes custom
                    ' prestation 500 carrying that name.
                    If IsNumeric(sNomCompl) Then
                        facfse.prest(iNumCompl).num_prestation = sNomCompl
                    Else
                        facfse.prest(iNumCompl).num_prestation = 500 'Dis qu'il s'agit d'une prestation personnalisee
                        facfse.prest(iNumCompl).presta_Renamed = sNomCompl
                    End If

                    ' NDecSP1 holds the last zero-based index in use, so both arrays are resized
                    ' to fit this slot with their contents kept.
                    NDecSP1 = iNumCompl - 1
                    ReDim Preserve DecSP1(0 To NDecSP1)
                    ReDim Preserve SP_TdecSais(0 To NDecSP1)

                    saisiefse(0).prestfac(iNumCompl - 1) = iNumCompl
                    chargePrestation(iNumCompl, iNumCompl - 1)

                    facfse.prest(iNumCompl).rembcomp = 0
                    ' AME cases get qualifier N and all others a single space.
                    If facfse.ident.en_AME = True Then
                        facfse.prest(iNumCompl).qualifdep = "N"
                    Else
                        facfse.prest(iNumCompl).qualifdep = " "
                    End If

                    ' An ID entry carries only its amount in cents. Other supplements carry a
                    ' coefficient-or-quantity field, taken as 1 when 0, followed by the amount.
                    If facfse.prest(iNumCompl).presta_Renamed = "ID" Then
                        facfse.prest(iNumCompl).montantpaye = zerosivide(Extr(sTT, 0)) / 100
                    Else
                        Dim coeffi_presta As Single
                        coeffi_presta = zerosivide(Extr(sTT, 0))
                        If coeffi_presta = 0 Then coeffi_presta = 1
                        ' For IK, IKM and IKS the quantity comes from nb_km_patient and the amount
                        ' is rescaled per unit: a field of 12 and an amount of 1200 with a
                        ' distance of 20 give 12.00 / 12 * 20 = 20.00.
                        Select Case facfse.prest(iNumCompl).presta_Renamed
                            Case "IK"
                                facfse.prest(iNumCompl).quantite = nb_km_patient(0)
                            Case "IKM"
                                facfse.prest(iNumCompl).quantite = nb_km_patient(1)
                            Case "IKS"
                                facfse.prest(iNumCompl).quantite = nb_km_patient(2)
                        End Select
                        If facfse.prest(iNumCompl).quantite <= 0 Then facfse.prest(iNumCompl).quantite = coeffi_presta
                        DecSP1(iNumCompl - 1).qte = facfse.prest(iNumCompl).quantite
                        facfse.prest(iNumCompl).montantpaye = (zerosivide(Extr(sTT, 0)) / 100) / coeffi_presta * facfse.prest(iNumCompl).quantite
                    End If

                    SP_TdecSais(iNumCompl - 1) = DecSP1(iNumCompl - 1)

                    ' One more field is read and dropped before the next entry's name.
                    Extr(sTT, 0)
                    iNumCompl = iNumCompl + 1
                End If
            End If
        Next iNumPrest

        ' Array assignment copies the reference, so from here SP_TdecSais and DecSP1 are the same
        ' array.
        SP_TdecSais = DecSP1
        ' This gives the number of supplements loaded, with the CCAM slots passed over, so the
        ' caller's act count plus this count is the last slot filled. For example, 3 acts and 2
        ' supplements leave iNumCompl at 6, and 6 - 3 - 1 = 2.
        nombre_complements = iNumCompl - sNumCompl - 1

        ' The return value is the act count read at the start of the act group.
        DecompNomenNGAP = iNCompl

    End Function

End Module
