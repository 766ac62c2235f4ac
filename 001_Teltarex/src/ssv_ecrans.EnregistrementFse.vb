' Turns the current invoice data held in facfse and saisiefse(0) into one delimited record used
' when an FSE is saved. Each block begins with sep0, then Sep1 and its four-digit code, then its
' fields, each preceded by Sep1, and one more Sep1 closes the block. Many fields are left empty so
' that the filled ones keep fixed positions. Header blocks come first, and some appear only when a
' flag or field is set. Next comes block 9999 with summary flags, then for each filled act slot a
' 9998 block and the detail blocks that TypeActe selects. Option Compare Text makes every string
' test here case-insensitive, so "id" matches "ID" and "o" counts as "O".
Option Compare Text

Imports Teleservices.StringUtil
Imports ZenveLio
Imports ZenveLio.Strfse

Partial Module ssv_ecrans

    ''' <summary>
    ''' Mise à jour du bloc FSE pour enregistrement
    ''' </summary>
    ''' <param name="bSauveBlocFormatage"></param>
    ''' <returns></returns>
    Public Function maj_enr_fse(Optional ByRef bSauveBlocFormatage As Boolean = False) As String
        ' sChaine collects the finished blocks, while s is rebuilt for each block and appended
        ' only once that block is complete.
        Dim sChaine As String = ""
        Dim s As String
        Dim i As Short
        Dim k As Short
        Dim Type_prestation As String = ""


        ' bloc 1110
        s = Sep1 + "1110"
        ' Empty fields are still written as bare Sep1 separators, which puts datfse in the third
        ' field of 1110; dropping one of them would shift every later field.
        s = s + Sep1
        s = s + Sep1

        s = s + Sep1 + CStr(facfse.ident.datfse)
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        'FSE version Auxiliaire
        'Bloc 1110 num 6
        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 1120
        s = Sep1 + "1120"
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 1130
        s = Sep1 + "1130"
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 1180
        s = Sep1 + "1180"
        s = s + Sep1 + facfse.ident.IPS
        s = s + Sep1 + facfse.ident.topMT
        s = s + Sep1
        s = s + Sep1 + facfse.ident.nomOriente
        s = s + Sep1 + facfse.ident.prenomOriente
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 1211
        s = Sep1 + "1211"
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1
        'FSE version Auxiliaire
        If FlgVersionAuxiliaire Then
            s = Sep1 + "1213"
            s = s + Sep1
            s = s + Sep1
            s = s + Sep1
            s = s + Sep1
            s = s + Sep1
            sChaine = sChaine + sep0 + s + Sep1
        End If
        '30/11/2007 FSE v4.4 : ajout du nb de jour d'ATnon pdt fourni par le bloc 1220 
        If facfse.ident.atnbjours <> "" Then
            s = Sep1 + "1220"
            s = s + Sep1 + facfse.ident.atnbjours
            s = s + Sep1 + facfse.ident.atdatefin
            s = s + Sep1
            sChaine = sChaine + sep0 + s + Sep1
        End If
        ' bloc 1310
        s = Sep1 + "1310"
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1

        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 1321
        s = Sep1 + "1321"
        s = s + Sep1 + facfse.ident.cc.typecontrat
        s = s + Sep1
        s = s + Sep1 + facfse.ident.cc.noadherent
        s = s + Sep1 + facfse.ident.cc.referencejustif
        s = s + Sep1 + facfse.ident.cc.piecejustif
        s = s + Sep1 + facfse.ident.cc.contratEDI
        s = s + Sep1
        s = s + Sep1 + facfse.ident.cc.Routage
        s = s + Sep1 + facfse.ident.cc.domaine
        s = s + Sep1 + facfse.ident.cc.indictrt
        s = s + Sep1 + facfse.ident.cc.hote
        'FOIRE-FSE16.0
        s = s + Sep1 + facfse.ident.cc.identifiantassureAMC
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 1330
        'FOIRE-FSE16.0
        s = Sep1 + "1330"
        s = s + Sep1 + facfse.ident.cc.numeroAMC
        s = s + Sep1
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 1410
        s = Sep1 + "1410"
        s = s + Sep1
        ' Example: with avance_de_frais True this block becomes sep0, Sep1, "1410", Sep1, Sep1,
        ' "O", Sep1, Sep1, which is an empty field, the flag, and another empty field.
        s = s + Sep1 + IIf(facfse.ident.avance_de_frais, "O", "N")
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 1440
        s = Sep1 + "1440"
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 1511
        s = Sep1 + "1511"
        s = s + Sep1 + facfse.ident.dateaccmat
        s = s + Sep1 + facfse.ident.alsacemoselle
        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 1910
        s = Sep1 + "1910"
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 3700 TOPCMU
        s = Sep1 + "3700"
        ' topcmu is written as 1 or 0, while patientmedecinreferent uses O or N, so the two flags
        ' of this block use different formats.
        s = s + Sep1 + CStr(IIf(facfse.ident.topcmu, 1, 0))
        s = s + Sep1 + CStr(IIf(facfse.ident.patientmedecinreferent, "O", "N"))
        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 3720
        s = Sep1 + "3720"
        s = s + Sep1
        ' The second field of 3720 is always the constant 0.
        s = s + Sep1 + CStr(0)
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1

        ' bloc 3730
        s = Sep1 + "3730"
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1
        ' bloc 3740 06/06/2012
        s = Sep1 + "3740"
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1

        ' bloc 3770
        s = Sep1 + "3770"
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1

        ' bloc 9999
        s = Sep1 + "9999"

        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        ' Four groups of four empty fields follow; with the six above, that puts 22 empty fields
        ' before the ALD flag. k is only a counter here and is reset by the act loop.
        For k = 0 To 3
            s = s + Sep1
            s = s + Sep1
            s = s + Sep1
            s = s + Sep1
        Next
        ' Any aldfse other than O, including an empty value, is written as Faux.
        s = s + Sep1 + CStr(IIf(saisiefse(0).aldfse = "O", "Vrai", "Faux"))
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        ' The transmission mode is fetched from interface_entree_Transmission while the record is
        ' built, so it reflects the mode in force at that moment.
        s = s + Sep1 + CStr(interface_entree_Transmission.getModeFseEnCours())
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1 + CStr(flgccam)
        ' TypeSecondaire encodes the AMO and AMC flags: neither gives 1, AMO only gives 2, both
        ' give 3, and AMC only gives 4. Example: tpAmo_b False and tpAmc_b True gives 4.
        Dim TypeSecondaire As Integer = 1
        If facfse.ident.tpAmo_b Then
            If facfse.ident.tpAmc_b Then
                TypeSecondaire = 3
            Else
                TypeSecondaire = 2
            End If
        ElseIf facfse.ident.tpAmc_b Then
            TypeSecondaire = 4
        End If
        s = s + Sep1 + CStr(TypeSecondaire)
        s = s + Sep1
        s = s + Sep1
        s = s + Sep1
        sChaine = sChaine + sep0 + s + Sep1
        ' Walks up to 100 act slots. A slot is written only when its num_prestation is above zero,
        ' and the loop can end earlier through ctrl_dernier_acte.
        For k = 0 To 99
            If facfse.prest(k).num_prestation > 0 Then
                ' bloc 9998
                s = Sep1 + "9998"
                ' The zero-based slot index k is written, then the act number. The coefficient,
                ' like the detail blocks below, is read from the slot that
                ' saisiefse(0).prestfac(k) points to, not from slot k itself.
                s = s + Sep1 + CStr(k)
                s = s + Sep1 + CStr(facfse.prest(k).num_prestation)
                s = s + Sep1
                s = s + Sep1 + CStr(facfse.prest(saisiefse(0).prestfac(k)).coefficient)
                sChaine = sChaine + sep0 + s + Sep1
                ' modif pour FSE correct ! 
                Dim blocInfoFact As Short
                ' TypeActe chooses the detail block. Type_prestation starts empty and is set
                ' nowhere else in this function before it is tested below and again for IFX.
                blocInfoFact = TypeActe(k, "", Type_prestation)

                If blocInfoFact = 1 Then
                    ' With blocInfoFact 1, ID and IFX acts get block 1620 and IK acts get 1630,
                    ' while any other type goes to sp_arret with the slot index in the message.
                    ' Every other blocInfoFact value gives 1610.
                    If Type_prestation = "ID" Or Type_prestation = "IFX" Then
                        s = Sep1 + "1620"
                    ElseIf Type_prestation = "IK" Then
                        s = Sep1 + "1630"
                    Else
                        sp_arret(id_arret, "erreur dans la prestation n°" & k)
                    End If
                Else
                    s = Sep1 + "1610"
                End If
                s = s + Sep1 + saisiefse(0).datesaisie
                s = s + Sep1 + CStr(saisiefse(0).lieuexec)
                s = s + Sep1 + facfse.prest(saisiefse(0).prestfac(k)).presta_Renamed
                s = s + Sep1 + facfse.prest(saisiefse(0).prestfac(k)).complementp '27/11/12
                s = s + Sep1
                s = s + Sep1
                s = s + Sep1
                s = s + Sep1
                s = s + Sep1 + CStr(facfse.prest(saisiefse(0).prestfac(k)).quantite)
                s = s + Sep1 + CStr(facfse.prest(saisiefse(0).prestfac(k)).denombrement)
                ' Amounts are sent in hundredths, so a prixunitaire of 12.5 becomes 1250.
                ' Quantity, count and rate are sent unscaled.
                s = s + Sep1 + CStr(facfse.prest(saisiefse(0).prestfac(k)).prixunitaire * 100)
                s = s + Sep1 + CStr(facfse.prest(saisiefse(0).prestfac(k)).baseremb * 100)
                s = s + Sep1 + CStr(facfse.prest(saisiefse(0).prestfac(k)).tauxremb)
                s = s + Sep1 + CStr(facfse.prest(saisiefse(0).prestfac(k)).rembamo * 100)
                s = s + Sep1 + CStr(facfse.prest(saisiefse(0).prestfac(k)).rembcomp * 100)
                s = s + Sep1 + CStr(facfse.prest(saisiefse(0).prestfac(k)).mtm * 100)
                sChaine = sChaine + sep0 + s + Sep1

                'F.v4.1
                'bloc 1880
                s = Sep1 + "1880"
                ' Blocks 1880, 2020 and 2030 are repeated for every act. Apart from baserembthAMO,
                ' the values they carry come from saisiefse(0) and are the same for each act.
                s = s + Sep1 + saisiefse(0).lieuexercice
                sChaine = sChaine + sep0 + s + Sep1

                'bloc 1890
                If saisiefse(0).identreseau <> "" Then
                    s = Sep1 + "1890"
                    s = s + Sep1 + saisiefse(0).identreseau
                    sChaine = sChaine + sep0 + s + Sep1
                End If
                ' bloc 2020
                s = Sep1 + "2020"
                ' Unlike the amounts in the 1610/1620/1630 block, baserembthAMO is written as
                ' stored, without multiplying by 100.
                s = s + Sep1 + CStr(facfse.prest(saisiefse(0).prestfac(k)).baserembthAMO)
                sChaine = sChaine + sep0 + s + Sep1


                'bloc 2030
                s = Sep1 + "2030"
                s = s + Sep1
                s = s + Sep1 + saisiefse(0).cpreventionc
                sChaine = sChaine + sep0 + s + Sep1
                ' Only IFX acts carry block 2100, plus 2200 when a tooth detail is set.
                If Type_prestation = "IFX" Then

                    ' bloc 2100
                    s = Sep1 + "2100"
                    s = s + Sep1 + facfse.prest(saisiefse(0).prestfac(k)).presta_Renamed ' le code NGAP
                    s = s + Sep1 + facfse.prest(saisiefse(0).prestfac(k)).extensionCCAM
                    s = s + Sep1 + facfse.prest(saisiefse(0).prestfac(k)).activiteCCAM
                    s = s + Sep1 + facfse.prest(saisiefse(0).prestfac(k)).phasetraitementCCAM
                    ' Exactly four modifier fields are written, from modAMO(1) to modAMO(4); empty
                    ' entries still take their positions.
                    For i = 1 To 4
                        s = s + Sep1 + facfse.prest(saisiefse(0).prestfac(k)).modCCAM.modAMO(i)
                    Next
                    s = s + Sep1 + facfse.prest(saisiefse(0).prestfac(k)).associationCCAM
                    s = s + Sep1 + facfse.prest(saisiefse(0).prestfac(k)).remboursementexceptionnelCCAM
                    s = s + Sep1 + facfse.prest(saisiefse(0).prestfac(k)).supplementchargeCCAM
                    s = s + Sep1
                    sChaine = sChaine + sep0 + s + Sep1
                    ' bloc 2200
                    ' bloc pour dentaire Id
                    If facfse.prest(saisiefse(0).prestfac(k)).detaildent <> "" Then
                        s = Sep1 + "2200"
                        s = s + Sep1 + facfse.prest(saisiefse(0).prestfac(k)).detaildent
                        sChaine = sChaine + sep0 + s + Sep1
                    End If
                End If

            End If
            ' ctrl_dernier_acte is tested for every slot, including empty ones, so it decides
            ' where the walk stops; if it never returns True, all 100 slots are scanned.
            If ctrl_dernier_acte(k) Then
                Exit For
            End If
        Next
        ' A final sep0 closes the record after the last block, which itself ends in Sep1.
        maj_enr_fse = sChaine + sep0
    End Function

End Module
