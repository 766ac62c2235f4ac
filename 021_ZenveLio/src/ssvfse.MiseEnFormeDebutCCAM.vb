Option Compare Text

Namespace ZenveLio
Partial Public Module ssvfse
    'le module ssvfse regroupe les fonctions utilisées par chqpayant
    ' indfse2 est utilisé pour une série de prestations à l'intérieur d'une série dentaire ou prevcommune

    ''' <summary>
    ''' Writes the claim header lines in record-type order. It returns 1 on success, or the first
    ''' negative result from a step as is, and steps after a failure are skipped.
    ''' </summary>
    Public Function mise_en_forme_debut_fse(ByRef poursts As Boolean) As Short
        'Poursts est un boolean qui indique si la mise en forme est celle d'une facture STS ou pas
        'C'est util pour distinguer le cas ou ces deux modes de gestion sont exclusifs comme avec le CTM
        Dim champ As Integer
        Dim ind As Short
        fseEnrichie = utiliserFseEnrichie()
        ind = mef_1110() 'base
        If ind < 0 Then Return ind
        'On teste si on a une cle en large ou en etroit(on l'utilise pour obtenir indretenu avec le nb de digits
        champ = Asc(fsessv(0).Fields(3))

        ind = mef_1120() 'base en large
        If ind < 0 Then Return ind
        ind = mef_1130() 'base en large
        If ind < 0 Then Return ind

        If situcps(situec).Fields(5) <> "" Then
            ind = mef_1140()
            If ind < 0 Then Return ind
        End If

        If situcps(situec).Fields(10) <> "" Then  ' Adresse différente de l'adresse cabinet.
            ind = mef_1150()
            If ind < 0 Then Return ind
            ind = mef_1151()
            If ind < 0 Then Return ind
        End If

        'si patient présent
        ' ligne 1160 établissement du patient dans le cadre de remplacement

        If vitale_presente And VITALE_NIR_CERTIFIE <> 0 And VITALE_TYPE_LECTURE = 2 Then
            If VITALE.benef(benec).Fields(VITALE_NIR_CERTIFIE) <> "" Then
                ind = mef_1160()
                If ind < 0 Then Return ind
            End If
        End If

        If psconcerneparcours Then
            'S'il y a un oec ou une imp, ou si on passe ici en Ctrl S, ou si la fse est soumis au parcours de soins, alors on écrit la ligne 1180

            If poursts Or dernieremiseenforme And facfse.ident.couvfse(indicefse).soumisparcours Then
                If Trim(facfse.ident.IPS) <> "" Or Trim(facfse.ident.topMT) <> "" Or facfse.ident.parcours_de_soins = ParcoursDeSoin.choixurgence Then

                    ind = mef_1180()
                    If ind < 0 Then Return ind

                End If
            End If
        End If


        'Si le praticien est commissionné (pour MEDECIN typps A et H et cartes SSA)
        If typps = "A" Or typps = "H" Or situcps(situec).Fields(13) = "21" Then
            ' In the benevole branch the 1214 result is compared to 0. If datpres is not a
            ' date, no line is written and ind keeps the last non-negative result.
            If facfse.ident.benevole Then
                If IsDate(facfse.ident.datpres) = True Then
                    ind = mef_1214()
                    If ind < 0 Then Return ind
                End If
            Else
                If facfse.ident.salarie Then
                    If IsDate(facfse.ident.datpres) = True Then
                        ind = mef_1213()
                    End If
                Else
                    If IsDate(facfse.ident.datpres) = True Then
                        ind = mef_1211()
                    End If
                End If
                If ind < 0 Then Return ind
            End If
        End If


        ' Praticien salarié
        If typps = "R" And situcps(situec).Fields(13) <> "21" Then
            ' Test if any information exist.
            If situcps(situec).Fields(13) = "18" Or situcps(situec).Fields(13) = "19" Or situcps(situec).Fields(13) = "36" _
                Or (((facfse.ident.actes_en_serie = True) And (typps = "R")) And (situcps(situec).Fields(13) <> "21")) Then
                ind = mef_1212()
                If ind < 0 Then Return ind
            ElseIf facfse.ident.datpres <> "" Then
                If IsDate(facfse.ident.datpres) = True Then
                    If facfse.ident.idprescripteur <> "" Then
                        ind = mef_1211()
                    Else
                        ' When no prescriber is given, the practitioner's own fields 8 and 9 are
                        ' stored as prescriber in facfse before 1211 is written. The change stays
                        ' in facfse after this call.
                        facfse.ident.idprescripteur = situcps(situec).Fields(8) & situcps(situec).Fields(9)
                        ind = mef_1211()
                    End If
                    If ind < 0 Then Return ind

                End If
            End If
        End If


        '--- CHIRURGIEN Dentiste en clinique ---
        If typps = "R" Then 'si chirugien dentiste
            ind = mef_1220()
            If ind < 0 Then Return ind
        End If

        ind = mef_1230()
        If ind < 0 Then Return ind


        'on datee la fse sauf dans certains cas de BROF
        ind = mef_1310()
        If ind < 0 Then Return ind

        ' on lit cette info dans le fichier tcecini dénommé options , si elle existe et si cela n'est pas précisé en variable globale (cas où TC est utilisée dans TCI).
        If gestiontopm = True Then
            If facfse.ident.tpcomp = "O" Or facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Then
                If facfse.ident.top_m_b Then
                    ind = mef_1322()
                Else
                    ind = mef_1321()
                    If ind < 0 Then Return ind
                    ' And binds tighter than Or, so each AME, CMU or referent term only counts
                    ' together with modegestion = 1. Or does not short-circuit, so nocontratcomp
                    ' is always called.
                    If facfse.ident.topcmu And facfse.ident.cc.modegestion = 1 Or facfse.ident.tpcoordonne Or facfse.ident.patientmedecinreferent And facfse.ident.cc.modegestion = 1 _
                        Or vbcartevitale.nocontratcomp(benec, date_de_reference_AMC, facfse.ident.en_AME) = NO_CONTRAT_AME And facfse.ident.cc.modegestion = 1 _
                        Then
                        'pas de ligne 1330
                    Else
                        ind = mef_1330()
                    End If
                End If
                ' Checks the result of whichever of 1322, 1321 or 1330 ran last in this branch.
                If ind < 0 Then Return ind
            End If
        Else
            'ajout 27/02/2009 - Gestion de la version3
            If facfse.ident.tpcomp = "O" Or facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Or fseEnrichie _
            Or GetPrivateProfileint("options", "transfertversoct", 0, tcecini) = 1 Then

                ind = mef_1321()
                If ind < 0 Then Return ind
                ind = mef_1330()
                If ind < 0 Then Return ind
            End If
        End If

        ind = mef_1410() 'Identification de l'executant

        If ind < 0 Then Return ind
        Dim avecAdrTmp As Boolean = facfse.ident.avecAdr
        ind = mef_1420()

        If ind < 0 Then Return ind

        'Remarque : FACAMO = Base de remboursement & FACAMC = Montant complémentaire

        If facfse.ident.mode_degrade = False Then 'ajout 23/02/2011 - Gestion de la V51

            'ajout 26/02/2015 
            If (facfse.ident.nbforcageFACAMO > 0 Or facfse.ident.nbforcageFACAMC > 0) Then

                ind = mef_1440()

            End If
        End If

        If Not poursts Then

            If facfse.ident.tpcomp = "O" Or facfse.ident.en_dreSsFse Or facfse.ident.avec_DRE Or fseEnrichie _
            Or GetPrivateProfileint("options", "transfertversoct", 0, tcecini) = 1 Then
                If utilisationSTS Then
                    ind = mef_1450()
                    If ind < 0 Then Return ind
                End If
            End If
        End If

        ind = mef_1511() 'total base
        If ind < 0 Then Return ind
        ind = mef_1512() 'total Baseremb
        If ind < 0 Then Return ind

        ind = mef_1513() 'Total a charde du patien
        If ind < 0 Then Return ind
        ind = mef_1515()
        If ind < 0 Then Return ind


        Return 1

    End Function

    Public Function mise_en_forme_ligne_fse_CCAM(ByRef modeCalculSTS As Boolean) As Short
        Dim ind As Short
        ' When rsmg is set, the billed total uses SMGRMT instead of montantpaye.
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rsmg Then
            montantf1910 += arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).SMGRMT)
        Else
            montantf1910 += arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye)

        End If

        montantr1910 += arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembamo)

        ' This is recomputed from the two running totals rather than added to. For example, 23.00
        ' billed and 16.10 refunded give 6.90.
        montanta1910 = montantf1910 - montantr1910
        If facfse.ident.tpcomp = "O" Or facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Then

            ' The complementary total only grows under third-party payment or DRE.
            montantc1910 += arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembcomp)
        End If


        'C'est le numeroclessv seulement qui est reecrit a chaque établissement d'une nouvelle ligne fsessv 

        noprest += 1 'on memorise le lienlignesaisie-lignessv
        corr_prest(1, noprest) = indfse1
        corr_prest(2, noprest) = indfse2
        'On calcule separement le montant forfait à ajouter si REF/EXON et GEN (STS v.1410 chap4)
        '(valeur de la variable forfaitat)
        forfaitat = 0
        ' Slot 0 of prestaauto is never read; supplements start at index 1.
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto Is Nothing = False AndAlso UBound(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto) > 0 Then
            For k As Short = 1 To UBound(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto)
                forfaitat += facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto(k).montantfacture

            Next
        End If
        'TLSi103 - Arrondi forfaitAT du supplement
        forfaitat = Math.Ceiling(forfaitat * 100) / 100

        ind = mef_1610CCAM()
        If ind < 0 Then Return ind
        ' Option Compare Text is on, so "o" counts the same as "O" here and in the other string
        ' tests of this module.
        If facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" Then
            ind = mef_1820CCAM()
            If ind < 0 Then Return ind
        End If

        If Val(situcps(situec).Fields(13)) = 6 Or Val(situcps(situec).Fields(13)) = 76 Then

            'pas de ligne 1635
        End If

        If Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).ep) <> "" Then
            ind = mef_1840()
            If ind < 0 Then Return ind
        End If

        If typps = "R" Or typps = "B" Then
            If Trim(saisiefse(indfse1).executantligne.numident) <> "" Then
                ind = mef_1870()
                If ind < 0 Then Return ind
            End If
        End If

        If Trim(saisiefse(indfse1).lieuexercice) <> "" Then
            ind = mef_1880()
            If ind < 0 Then Return ind
        End If


        If Trim(saisiefse(indfse1).identreseau) <> "" Then
            ind = mef_1890()
            If ind < 0 Then Return ind
        End If

        ind = mef_2000()
        If ind < 0 Then Return ind

        ' When any of these holds, no 2010 line is written, and the check below sees the result of
        ' 2000.
        If facfse.ident.tpcomp = "O" Or facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Or fseEnrichie _
        Or GetPrivateProfileint("options", "transfertversoct", 0, tcecini) = 1 Then
            'GROUPE v.  - ajouté balise '2010'
            '2010 - Identification du support du remboursement complémentaire - Mandatory par décision n17 CNAMTS/3501/20 fevrier 2004 section 3.3.2versement initial aux organismes complémentaires sauf DRE
        Else
            ind = mef_2010()
        End If
        If ind < 0 Then Return ind

        ind = mef_2020(indfse1, indfse2)
        If ind < 0 Then Return ind

        If saisiefse(indfse1).preventioncommune = True Then

            ind = mef_2030()
            If ind < 0 Then Return ind

        End If

        ind = mef_2100() 'Montants exceptionnels
        If ind < 0 Then Return ind


        ind = mef_2200()
        'calcul des montants de l'acte individuel de l'entete
        If ind < 0 Then Return ind


        ind = mef_3710(modeCalculSTS, indfse1, indfse2) 'code acte

        If ind < 0 Then Return ind

        ind = mef_3470()
        If ind < 0 Then Return ind


        'pas de boucle sur la quantité dans le cadre du CCAM
        For i As Short = 1 To facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageCCAM
            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).forcageCCAM(i) <> "" Then
                ind = mef_3530(i)
                If ind < 0 Then Return ind
            End If
        Next

        ' Each supplement gets its own 1610 line, and its base is added to the refund total.
        ' montantf1910 is not changed by supplements.
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto Is Nothing = False AndAlso UBound(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto) > 0 Then
            For k As Short = 1 To UBound(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto)

                Dim PrestaAgenerer As String = getNomPrestaAuto(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto(k).typepresta)

                ind = mise_en_forme_ligne_fse_PrestaAuto(PrestaAgenerer, indfse1, indfse2, k)
                If ind < 0 Then Return ind

                montantr1910 += arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto(k).baseremb)
                montanta1910 = montantf1910 - montantr1910 'POUR le moment montanta1910 recoit le montantremb si pas de Tiers payant
                If facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" And facfse.ident.SMGfse <> "O" Then
                    ind = mef_1820CCAM()
                    If ind < 0 Then Return ind
                End If
                ind = mef_2020_Direct(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaauto(k).baseremb)
                If ind < 0 Then Return ind

            Next
        End If


        Return 1

    End Function

    ''' <summary>
    ''' Any other type gives an empty prestation code.
    ''' </summary>
    Public Function getNomPrestaAuto(ByVal typePresta As typeprestaagenererenum) As String
        Select Case typePresta
            Case typeprestaagenererenum.dht
                Return "DHT"
            Case typeprestaagenererenum.atd
                Return "ATD"
            Case typeprestaagenererenum.atl
                Return "ATL"
            Case typeprestaagenererenum.ddt
                Return "DDT"
            Case typeprestaagenererenum.dlt
                Return "DLT"
            Case Else
                Return ""
        End Select
    End Function

    'Chaque ligne de fse donne une prestation par LGO sur la session les lignes de fse chez le patient éditées ensemble constituent erroieement la
    'FSE alors que ce sont 2 prestations par LGO
    Public Function mise_en_forme_ligne_fse_PrestaAuto(ByVal presta As String, ByVal ind1 As Short, ByVal ind2 As Short, ByVal indpresta As Short) As Short
        Dim ind As Short
        ' The supplement line takes its own prestation number, which becomes field 0 of its 1610
        ' line. No corr_prest entry is written for it.
        noprest += 1 'on memorise le lienlignesaisie-lignessv
        ind = mef_1610_PrestaAuto(presta, CDate(saisiefse(indfse1).datesaisie), facfse.ident.lieuexecfse, facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(indpresta))
        If ind < 0 Then Return ind
        Return ind
    End Function

    Public Function mef_1610_PrestaAuto(ByVal presta As String, ByVal datesaisie As Date, ByVal lieuexec As Object,
                                        ByRef lignefacture As prestaagenerer) As Short

        '1610
        '2) Creer une nouvelle ligne de fsessv
        indfsessv = ajouteindfsessv(indfsessv)

        'On compte le nombre de groupe 1610 (pour savoir combien de lignes 1890 il y a)
        nbgroup1610 += 1

        ' Fields 0 to 15 give the 16 slots declared in FieldsCount.
        ReDim fsessv(indfsessv).Fields(15)
        fsessv(indfsessv).FieldsCount = 16
        fsessv(indfsessv).Type = 1610
        'Matricule=Si fse<> fse chez le patient, ce qui est le cas s'il y a un ou plusieurs lignes SSV=>pas de matricule
        fsessv(indfsessv).Fields(0) = Format(noprest, "0000")
        'Date et heure
        fsessv(indfsessv).Fields(1) = Format(datesaisie, "yyyyMMddHHmm")

        'lieu execution 
        fsessv(indfsessv).Fields(2) = lieuexec

        'Code prestation
        fsessv(indfsessv).Fields(3) = presta


        'Quantité
        fsessv(indfsessv).Fields(4) = ""


        'Montant facturé
        fsessv(indfsessv).Fields(5) = Format(lignefacture.montantfacture * 100, "######0")

        'Montant prestation HONOTOT ou AMO c'est la même chose: HONOTOT
        fsessv(indfsessv).Fields(6) = ""
        'Taux remboursement prestaAuto
        fsessv(indfsessv).Fields(7) = "100"

        'Nature Assurance
        fsessv(indfsessv).Fields(8) = "01"

        'Regime
        fsessv(indfsessv).Fields(9) = "01"

        'Montant à recupérer pour presta auto montant facturé
        fsessv(indfsessv).Fields(10) = Format(lignefacture.montantfacture * 100, "######0")
        'Montant base de remboursement
        fsessv(indfsessv).Fields(11) = Format(lignefacture.baseremb * 100, "######0")
        ' The supplement is always written with a 100 rate, both here and in field 7.
        fsessv(indfsessv).Fields(12) = Format(100, "##0")
        fsessv(indfsessv).Fields(13) = Format(lignefacture.baseremb * 100, "######0")
        fsessv(indfsessv).Fields(14) = ""
        fsessv(indfsessv).Fields(15) = "" 'Etranger
        Return 1

    End Function

    Public Function mise_en_forme_ligne_fse_IDIK2(ByRef modeCalculSTS As Boolean) As Short

        'Pas de boucle sur la quantité comme avec même Code par RSPT (IK 66666)

        Dim ind As Short
        ' An empty code returns 0 and writes nothing.
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "" Then Return 0
        deplafse2 = indfse2
        'But on rentre dans la boucle de mise en forme de fse si la presta = "ID" ou "IF" ' qui ne sont pas codés en fsessvIK2 mais IDIK ou IFIK...
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "ID" Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "IF" Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "IFA" Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "IFN" Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "IFO" Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "IFP" Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "IFR" Or facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "IFS" Then

            noprest += 1 'on memorise le lienlignesaisie-lignessv
            corr_prest(1, noprest) = indfse1
            corr_prest(2, noprest) = indfse2

            ind = mef_1620()
            If ind < 0 Then Return ind

            'pas de ligne 1635 dans le cadre du CCAM

            If facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" Then
                ind = mef_1820()
                If ind < 0 Then Return ind
            End If


            ind = mef_2000_IDIK()
            If ind < 0 Then Return ind


            ind = mef_2010_IDIK() 'TLSi108

            If ind < 0 Then Return ind

            ind = mef_2020(indfse1, indfse2)
            If ind < 0 Then Return ind

            ind = mef_3710(modeCalculSTS, indfse1, indfse2)
            If ind < 0 Then Return ind

        End If


        'Dans le cas des IK, on fait un test sur la quantité . 
        'On ne fait pas 1620 s'il s'agit de MS/nuit GAV AIS PNI...Briques à SPEC1)
        'Attention Pour un IK66666 du GOP de la biologie , il vaut mieux écrire 3 fois IK44444 à la place d'Adj.GOP et d'un PIDABIO: voir BRIQUE XXX SPECCODIK

        If Left(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed, 2) = "IK" Then
            ' This local val hides the Val function for the rest of the block.
            Dim i, val As Integer
            Dim maxi As Integer
            val = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).quantite
            maxi = 100000
            ' A quantity of 100000 or more is refused with a message and writes no mileage line.
            ' ind then stays 0 unless the ID or IF branch above set it.
            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).quantite < maxi Then

                i = val
                Dim lignefacture1630 As New appel_1630
                With lignefacture1630

                    ' Amounts are carried per unit so that each block can be priced from its own
                    ' quantity. For example, a base of 50.00 over 250 units gives 0.20 per unit.
                    .baseRembUnitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb / val
                    .rembamoUnitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembamo / val
                    .rembcompUnitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembcomp / val
                    .mtmUnitaire = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).mtm / val
                    ' The body runs at least once. A quantity of 250 gives blocks of 99, 99 and
                    ' 52, and a quantity of 0 still writes one block of 0.
                    Do
                        ' Every block maps back through corr_prest to the same input line and
                        ' sub-index.
                        noprest += 1
                        If i > 99 Then
                            .quantite = 99
                        Else
                            .quantite = i
                        End If
                        i = i - .quantite

                        corr_prest(1, noprest) = indfse1
                        corr_prest(2, noprest) = indfse2
                        ind = mef_1630(lignefacture1630)
                        ' On failure the loop stops and the negative ind is returned. Blocks
                        ' already written are kept.
                        If ind < 0 Then Exit Do

                        'Pas de ligne 1635 dans le cadre du CCAM


                        If facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" Then
                            ind = mef_1820()
                            If ind < 0 Then Exit Do
                        End If


                        ind = mef_2000_IDIK()
                        If ind < 0 Then Exit Do
                        ind = mef_2010_IDIK() 'TLSi108
                        If ind < 0 Then Exit Do


                        ind = mef_2020(indfse1, indfse2)
                        If ind < 0 Then Exit Do

                        ind = mef_3710(modeCalculSTS, indfse1, indfse2)
                        If ind < 0 Then Exit Do
                        ind = mef_3470()
                        If ind < 0 Then Exit Do
                    Loop Until i <= 0
                End With
            Else
                Call MessageBox.Show("Coefficient IK invalide : " & CStr(val))
            End If 'quantité <100000 (cas IK)

        Else
            'Pas d'autres codes non codés : IK ou ID ou IF

        End If

        ' Returns the last step's result: negative after a failure, 0 when nothing was written.
        Return ind

    End Function

End Module
End Namespace
