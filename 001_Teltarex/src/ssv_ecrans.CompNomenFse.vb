' Builds the nomenclature text for a care sheet, and loads one CCAM act into the shared billing
' structure. CompNomenFse walks the prestation slots and writes one record per unit of each CCAM
' act. It also writes one per unit of each non-CCAM act that basnomen.TypeActe does not class as
' 1, then wraps these records in a header holding counts, complement, qualifier, ID and IK blocks,
' using sep0 between fields and Sep1 between blocks. chargeActeCCAM reads the delimited fields of
' one act in a fixed order, lets any non-empty Forcage entry replace a field, and mirrors the
' result into DecSP1 and SP_TdecSais. Option Compare Text makes every string equality test in the
' module case-insensitive.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Imports Teleservices.StringUtil
Imports ZenveLio.Strfse
Imports ZenveLio.structures_publiques_librairie

Partial Module ssv_ecrans

    ''' <summary>
    ''' Without b_ccam, the whole job goes to CompNomenNGAP with an empty name, and nom_nomen is not
    ''' used. In the CCAM path the result is Sep1, nom_nomen and Sep1, then counts and records
    ''' separated by sep0, then several blocks each ended by Sep1.
    ''' </summary>
    Public Function CompNomenFse(ByRef fse_prestation() As ZenveLio.Strfse.prestation_facturee,
                                 ByRef b_ccam As Boolean,
                                 Optional ByRef afficheKM As Boolean = False,
                                 Optional ByRef nom_nomen As String = "") As String

        ' ----------------------------------------------------------------------------------------
        ' Composition de la nomen de la FSE à partir du tableau de la FSE, ou
        '  d'un acte saisi sur la ligne de frappe
        ' ----------------------------------------------------------------------------------------
        ' Version du 15/07/02
        ' ----------------------------------------------------------------------------------------

        Dim nomfse As String
        Dim nomentete As String
        Dim nentree As Short
        Dim qte As Short
        Dim index, nb_lignes_saisies, p As Short
        Dim I, itransf As Integer

        If Not b_ccam Then
            Return CompNomenNGAP(fse_prestation, afficheKM, "")
        End If

        nomfse = ""

        If fse_prestation(1).complementp.Length > 0 Then
            nomfse = nomfse & LTrim(fse_prestation(1).complementp)
        End If

        ' nom_nomen frames the start of the header and appears a second time just before the
        ' records when the header is put together.
        nomentete = Sep1 & nom_nomen & Sep1

        ' The record text starts with one sep0, which separates nom_nomen from the first record
        ' once both go into the header.
        nomfse = sep0
        ' nentree counts non-CCAM unit records and nb_lignes_saisies counts CCAM unit records; the
        ' header reports both counts.
        nentree = 0
        nb_lignes_saisies = 0

        ' Scans slots 0 to 99, skips empty slots (num_prestation of 0), and stops after the slot
        ' that basnomen.ctrl_dernier_acte reports as the last act.
        For p = 0 To 99
            If fse_prestation(p).num_prestation > 0 Then
                If fse_prestation(p).prestaCCAM = True Then
                    ' The paid amount is turned into cents and split evenly over the units;
                    ' assigning the Double quotient to an Integer rounds it. Example: 10.00 paid
                    ' for a quantity of 3 gives I = 1000 and itransf = 333.
                    I = Val(fse_prestation(p).montantpaye) * 100
                    itransf = I / Val(fse_prestation(p).quantite)
                    For qte = 1 To Val(fse_prestation(p).quantite)

                        ' Each CCAM unit record starts with the tag 500, followed by the act
                        ' fields in a fixed order. The tooth field is read from the slot whose
                        ' index saisiefse(0).prestfac(p) gives, which need not be slot p.
                        nomfse = nomfse & 500 & sep0

                        'Code prestation
                        nomfse = nomfse & fse_prestation(p).presta_Renamed & sep0

                        'Code activité
                        nomfse = nomfse & fse_prestation(p).activiteCCAM & sep0

                        'Code regroupement
                        nomfse = nomfse & fse_prestation(p).regroupementCCAM & sep0

                        'Code extension
                        nomfse = nomfse & fse_prestation(p).extensionCCAM & sep0

                        'Code de phase de traitement
                        nomfse = nomfse & fse_prestation(p).phasetraitementCCAM & sep0

                        ' All four modifier slots, indexes 1 to 4, are written even when empty, so
                        ' every record keeps the same number of fields.
                        For index = 1 To 4
                            nomfse = nomfse & fse_prestation(p).modCCAM.modAMO(index) & sep0
                        Next index

                        'Code d'association
                        nomfse = nomfse & fse_prestation(p).associationCCAM & sep0

                        'Code de remboursement exceptionnel
                        nomfse = nomfse & fse_prestation(p).remboursementexceptionnelCCAM & sep0

                        'Code charges
                        nomfse = nomfse & fse_prestation(p).supplementchargeCCAM & sep0

                        'Code charges
                        nomfse = nomfse & fse_prestation(p).supplementchargeCCAM & sep0

                        'prix unitaire (centimes)
                        nomfse = nomfse & fse_prestation(p).prixunitaire * 100 & sep0

                        'base de remboursement (centimes)
                        nomfse = nomfse & fse_prestation(p).baseremb * 100 & sep0

                        'dent concernée par l'acte (prestation)
                        nomfse = nomfse & fse_prestation(ZenveLio.Strfse.saisiefse(0).prestfac(p)).detaildent & sep0

                        'montant payé en centimes
                        If qte = Val(fse_prestation(p).quantite) Then
                            ' The last unit takes whatever is left of I, so the unit amounts add
                            ' up exactly to the total: 1000 cents over 3 units gives 333, 333 and
                            ' 334.
                            nomfse = nomfse & I & sep0
                        Else
                            nomfse = nomfse & itransf & sep0
                            I = I - itransf
                        End If

                        'Code justificatif
                        nomfse = nomfse & fse_prestation(p).codjustifCCAM & sep0

                        'Qualificatif de dépense
                        nomfse = nomfse & fse_prestation(p).qualifdep & sep0

                        'Indicateur de dépassement
                        nomfse = nomfse & flg_depassement & sep0

                        nb_lignes_saisies = nb_lignes_saisies + 1
                    Next qte

                Else
                    ' A non-CCAM slot with a quantity of zero produces no record.
                    If fse_prestation(p).quantite > 0 Then
                        'Supprimer tous les IM de type 1 (section 4) dans la nomen.
                        Dim s_extr As String = ""

                        ' Slots that TypeActe classes as 1 are left out of these records; the ID
                        ' and IK entries among them are written later in their own header blocks.
                        If Not basnomen.TypeActe(p, "", s_extr) = 1 Then

                            I = Val(fse_prestation(p).montantpaye) * 100
                            itransf = I / Val(fse_prestation(p).quantite)

                            ' Non-CCAM records have only three fields (code, coefficient, amount)
                            ' and no 500 tag; the amount is split across units as in the CCAM
                            ' branch.
                            For qte = 1 To Val(fse_prestation(p).quantite)


                                'Code prestation
                                nomfse = nomfse & fse_prestation(p).presta_Renamed & sep0

                                'Coefficient
                                nomfse = nomfse & fse_prestation(p).coefficient & sep0

                                'montant payé en centimes
                                If qte = Val(fse_prestation(p).quantite) Then
                                    nomfse = nomfse & I & sep0
                                Else
                                    nomfse = nomfse & itransf & sep0
                                    I = I - itransf
                                End If

                                nentree = nentree + 1
                            Next qte
                        End If
                    End If

                End If
            End If

            ' The last-act test runs for every slot, whether or not the slot is empty.
            If basnomen.ctrl_dernier_acte(p) Then
                Exit For
            End If
        Next p

        'Suite de la composition de la FSE
        For p = 0 To 99
            ' Adds one extra empty field for each type 3 act; this loop stops at the same last-act
            ' slot as the first one.
            If Val(CStr(fse_prestation(p).num_prestation)) > 0 And basnomen.TypeActe(p, "", Nothing) = 3 Then
                nomfse = nomfse & sep0
            End If

            If basnomen.ctrl_dernier_acte(p) Then
                Exit For
            End If
        Next p

        'Nombre de lignes de la section 4 de l'entête de la nomen
        nomentete = nomentete & sep0 & VB6.Format(nentree, "") & sep0 & VB6.Format(nb_lignes_saisies, "") & sep0 & nom_nomen & nomfse & Sep1

        '--- récupération du complément de prestation, code complément et index qualificatif de dépense
        nomentete = nomentete & sep0 & basnomen_frm.getIndexComplement(fse_prestation(1).complementp) & sep0 & fse_prestation(1).montantpaye & sep0 & Sep1
        ' Complement, paid amount and qualifier are taken only from slot 1. The complement index
        ' and the amount share one block ended by Sep1, and the qualifier index gets a block of
        ' its own.
        nomentete = nomentete & basnomen_frm.getIndexQualificatif(fse_prestation(1).qualifdep) & Sep1

        ' Récupération du +n/- n
        Dim flg_p10 As Boolean = False
        ' Each non-CCAM type 1 slot whose extracted code is ID adds its own block with its number
        ' and its amount in cents. This loop reads slots 0 to 100 without the last-act stop.
        For p = 0 To 100
            Dim s_extr As String = ""

            If fse_prestation(p).num_prestation > 0 And
                basnomen.TypeActe(p, "", s_extr) = 1 And
                fse_prestation(p).prestaCCAM = False Then

                ' Because of Option Compare Text, this test also matches lowercase codes.
                If s_extr = "ID" Then
                    nomentete = nomentete & sep0 & fse_prestation(p).num_prestation & sep0 & fse_prestation(p).montantpaye * 100 & sep0 & Sep1
                    flg_p10 = True
                End If

            End If
        Next p
        ' When no ID act exists, a block of two zeros is written, so the ID section is always
        ' present in the header.
        If flg_p10 = False Then
            nomentete = nomentete & sep0 & 0 & sep0 & 0 & sep0 & Sep1
        End If

        'Récupération des indemnités kilométriques
        For p = 0 To 100
            ' Each IK, IKM or IKS act appends its number, a fixed quantity of 1 and its amount in
            ' cents, with no Sep1 of its own.
            Dim s_extr As String = ""

            If fse_prestation(p).num_prestation > 0 And
                basnomen.TypeActe(p, "", s_extr) = 1 And
                fse_prestation(p).prestaCCAM = False Then

                ' Spécial KM
                If s_extr = "IK" Or s_extr = "IKM" Or s_extr = "IKS" Then
                    nomentete = nomentete & sep0 & fse_prestation(p).num_prestation & sep0 & "1" & sep0 & fse_prestation(p).montantpaye * 100 & sep0
                End If
            End If

        Next p

        ' A single Sep1 closes the whole kilometre section, which is empty when no such act
        ' exists.
        nomentete = nomentete & Sep1

        Return nomentete

    End Function

    ''' <summary>
    ''' charge un acte codé CCAM dans la structure FSE
    ''' </summary>
    ''' <param name="indexPrestation"></param>
    ''' <param name="strPrestation"></param>
    ''' <param name="s_extr1"></param>
    Public Sub chargeActeCCAM(ByVal indexPrestation As Short,
                              ByVal strPrestation As String,
                              ByRef s_extr1 As String)

        ' s_extr holds the field just read. Successive Extr calls on s_extr1 take its fields from
        ' the front, so the order of reads below must match the field order of the incoming line.
        Dim s_extr As String
        Dim i As Short
        Dim montantCharge As Decimal

        ' indexPrestation is the slot in facfse.prest; its DecSP1 mirror is written at
        ' indexPrestation - 1.
        facfse.prest(indexPrestation).num_prestation = strPrestation

        'Code de la prestation
        facfse.prest(indexPrestation).presta_Renamed = Extr(s_extr1, 0)
        ' The CCAM flag makes CompNomenFse write a 500 record for this slot.
        facfse.prest(indexPrestation).prestaCCAM = True

        ' a priori le 1er acte d'un dossier n'est pas en ALD
        facfse.prest(indexPrestation).ald = "N"

        ' Recup des données de la prestation dans les fichiers xxx.BMP
        ' --------------------------------------------------------------
        chargePrestation(indexPrestation, indexPrestation - 1)

        'Activité
        'Code d'activité choisi par le professionel de santé
        s_extr = Extr(s_extr1, 0)

        ' Every field follows the same rule: a non-empty Forcage value for this slot replaces the
        ' value read from the line. The line field is still consumed, so the later fields stay
        ' aligned.
        If Forcage(indexPrestation).force_activite = "" Then
            facfse.prest(indexPrestation).activiteCCAM = s_extr
        Else
            facfse.prest(indexPrestation).activiteCCAM = Forcage(indexPrestation).force_activite
        End If

        'Regroupement
        'Code du regroupement proposé par le système sur lequel le professionnel de santé s'est positionné
        s_extr = Extr(s_extr1, 0)

        If Forcage(indexPrestation).force_regroupement = "" Then
            facfse.prest(indexPrestation).regroupementCCAM = s_extr
        Else
            facfse.prest(indexPrestation).regroupementCCAM = Forcage(indexPrestation).force_regroupement
        End If

        'Extension de documentation
        'Code choisi par le professionnel de santé
        s_extr = Extr(s_extr1, 0)

        If Forcage(indexPrestation).force_ext_docu = "" Then
            facfse.prest(indexPrestation).extensionCCAM = s_extr
        Else
            facfse.prest(indexPrestation).extensionCCAM = Forcage(indexPrestation).force_ext_docu
        End If

        'Phase de traitement
        'Code choisi par le professionnel de santé
        s_extr = Extr(s_extr1, 0)
        If Forcage(indexPrestation).force_phase = "" Then
            facfse.prest(indexPrestation).phasetraitementCCAM = s_extr
        Else
            facfse.prest(indexPrestation).phasetraitementCCAM = Forcage(indexPrestation).force_phase
        End If


        ' Four modifiers are read, each cut to its first character; the AMC copy always equals the
        ' AMO value, forced or not.
        For i = 1 To 4
            'Modificateurs
            'Liste choisie par le professionnel de santé
            s_extr = Extr(s_extr1, 0)
            If s_extr.Length > 1 Then
                s_extr = Left(s_extr, 1)
            End If

            If Forcage(indexPrestation).force_modificateur(i) = "" Then
                facfse.prest(indexPrestation).modCCAM.modAMO(i) = s_extr
            Else
                facfse.prest(indexPrestation).modCCAM.modAMO(i) = Forcage(indexPrestation).force_modificateur(i)
            End If
            facfse.prest(indexPrestation).modCCAM.modAMC(i) = facfse.prest(indexPrestation).modCCAM.modAMO(i)
        Next

        'Association
        'Code proposé par le système lorsqu'au moins une association autorisée en vigueur
        s_extr = Extr(s_extr1, 0)
        If Forcage(indexPrestation).force_association = "" Then
            facfse.prest(indexPrestation).associationCCAM = s_extr
        Else
            facfse.prest(indexPrestation).associationCCAM = Forcage(indexPrestation).force_association
        End If

        'Remboursement exceptionnel
        s_extr = Extr(s_extr1, 0)
        If Forcage(indexPrestation).force_remboursement = "" Then
            facfse.prest(indexPrestation).remboursementexceptionnelCCAM = s_extr
        Else
            facfse.prest(indexPrestation).remboursementexceptionnelCCAM = Forcage(indexPrestation).force_remboursement
        End If

        'Code de supplément de charges
        s_extr = Extr(s_extr1, 0)
        If Forcage(indexPrestation).force_charge = "" Then
            facfse.prest(indexPrestation).supplementchargeCCAM = s_extr
        Else
            facfse.prest(indexPrestation).supplementchargeCCAM = Forcage(indexPrestation).force_charge
        End If

        'Valeur du supplément de charges
        s_extr = Extr(s_extr1, 0)
        ' The supplement value goes into the same field as the supplement code, and both are
        ' replaced further down by the result of the CCAM supplement lookup.
        If Forcage(indexPrestation).force_supplement_value = "" Then
            facfse.prest(indexPrestation).supplementchargeCCAM = s_extr
        Else
            facfse.prest(indexPrestation).supplementchargeCCAM = Forcage(indexPrestation).force_supplement_value
        End If

        'Prix unitaire
        s_extr = Extr(s_extr1, 0)
        ' Amounts arrive in cents and are stored in euros, so a field of 2500 becomes 25. CDbl
        ' throws on an empty or non-numeric field.
        If Forcage(indexPrestation).force_PU = "" Then
            facfse.prest(indexPrestation).prixunitaire = CDbl(s_extr) / 100
        Else
            facfse.prest(indexPrestation).prixunitaire = CDbl(Forcage(indexPrestation).force_PU) / 100
        End If

        'Base de remboursement
        s_extr = Extr(s_extr1, 0)
        If Forcage(indexPrestation).force_BR(3) = "" Then
            facfse.prest(indexPrestation).baseremb = CDbl(s_extr) / 100
        Else
            facfse.prest(indexPrestation).baseremb = CDbl(Forcage(indexPrestation).force_BR(3)) / 100
        End If

        'Montant non remboursé
        s_extr = Extr(s_extr1, 0)
        'Montant payé
        s_extr = Extr(s_extr1, 0)
        ' The non-reimbursed amount field is read and discarded. A forced paid amount raises
        ' flg_depassement, which is set again near the end of the method.
        If Forcage(indexPrestation).force_montant = "" Then
            facfse.prest(indexPrestation).montantpaye = CDbl(s_extr) / 100
        Else
            facfse.prest(indexPrestation).montantpaye = CDbl(Forcage(indexPrestation).force_montant) / 100
            flg_depassement = True
        End If


        'Code justificatif
        s_extr = Extr(s_extr1, 0)
        If Forcage(indexPrestation).force_Code_Exo_TM = "" Then
            facfse.prest(indexPrestation).codjustifCCAM = s_extr
        Else
            facfse.prest(indexPrestation).codjustifCCAM = Forcage(indexPrestation).force_Code_Exo_TM
        End If

        'Qualification de dépense
        If facfse.ident.en_AME Then
            ' Under AME the qualifier field is still consumed to keep the later fields aligned,
            ' and N is stored instead.
            Extr(s_extr1, 0)

            facfse.prest(indexPrestation).qualifdep = "N"
        Else
            facfse.prest(indexPrestation).qualifdep = Extr(s_extr1, 0)
        End If

        'Remboursement exceptionnel ? (code renvoyé par la carte)
        If Not ZenveLio.CCAMmod.CCAM_RecupRemboursementExceptionnel(facfse.prest(indexPrestation).presta_Renamed,
                                          facfse.prest(indexPrestation).activiteCCAM,
                                          facfse.prest(indexPrestation).phasetraitementCCAM,
                                          facfse.ident.datfse,
                                          montantCharge) Then
            ' The exceptional reimbursement value read earlier is replaced by the CCAM lookup: O
            ' when the lookup succeeds, a single space otherwise.
            facfse.prest(indexPrestation).remboursementexceptionnelCCAM = " "
        Else
            facfse.prest(indexPrestation).remboursementexceptionnelCCAM = "O"

        End If

        'Supplément charges
        If ZenveLio.CCAMmod.CCAM_RecupSupplementCharge(facfse.prest(indexPrestation).presta_Renamed,
                                          facfse.prest(indexPrestation).activiteCCAM,
                                          facfse.prest(indexPrestation).phasetraitementCCAM,
                                          facfse.ident.datfse) > 0 And
            saisiefse(0).lieuexec = 0 Then ' domicile

            ' The C supplement applies only when the lookup returns a positive charge and
            ' saisiefse(0).lieuexec is 0; in every other case the field is emptied.
            facfse.prest(indexPrestation).supplementchargeCCAM = "C"
        Else

            facfse.prest(indexPrestation).supplementchargeCCAM = ""
        End If

        ' The next field of the line is the overrun flag, and a forced amount sets it whatever
        ' that field says.
        flg_depassement = ExtrBool(s_extr1, 0) Or Forcage(indexPrestation).force_montant <> ""
        ' A CCAM act here always counts as one unit with coefficient 1, so CompNomenFse writes
        ' exactly one 500 record for it.
        facfse.prest(indexPrestation).coefficient = "1"
        facfse.prest(indexPrestation).quantite = "1"
        facfse.prest(indexPrestation).denombrement = "1"
        facfse.prest(indexPrestation).rembcomp = 0


        ' The DecSP1 entry mirrors the slot and points back to it through pos.
        DecSP1(indexPrestation - 1).pos = indexPrestation
        DecSP1(indexPrestation - 1).qte = CInt(facfse.prest(indexPrestation).quantite)
        DecSP1(indexPrestation - 1).acte_equiv = facfse.prest(indexPrestation).presta_Renamed
        DecSP1(indexPrestation - 1).acte = facfse.prest(indexPrestation).presta_Renamed
        DecSP1(indexPrestation - 1).prix_acte = facfse.prest(indexPrestation).montantpaye
        DecSP1(indexPrestation - 1).complement_prest = ""
        If facfse.ident.en_AME Then
            DecSP1(indexPrestation - 1).qualif_depense = "N"
        Else
            DecSP1(indexPrestation - 1).qualif_depense = ""
        End If

        Dim montant As Decimal

        ' An act missing from the dated CCAM but present outside the reference gets its grouping
        ' and a single amount from the out-of-reference tables. That amount becomes the paid
        ' amount, the base and the unit price, each marked as forced in donneeforcee 1 to 3.
        If ZenveLio.CCAMmod.CCAM_ActeExiste(facfse.ident.datfse, DecSP1(indexPrestation - 1).acte) = False AndAlso ZenveLio.CCAMmod.CCAM_ActeExisteHorsReferentiel(DecSP1(indexPrestation - 1).acte) Then
            facfse.prest(indexPrestation).regroupementCCAM = ZenveLio.CCAMmod.CCAM_RecupCodeRegroupementHR(DecSP1(indexPrestation - 1).acte)
            montant = ZenveLio.CCAMmod.CCAM_RecupMontantHR(DecSP1(indexPrestation - 1).acte)

            facfse.prest(indexPrestation).donneeforcee(1) = True
            facfse.prest(indexPrestation).montantpaye = CDbl(montant)
            facfse.prest(indexPrestation).donneeforcee(2) = True
            facfse.prest(indexPrestation).baseremb = CDbl(montant)
            facfse.prest(indexPrestation).donneeforcee(3) = True
            facfse.prest(indexPrestation).prixunitaire = CDbl(montant)
            ' Above 120, justification code C is set and marked as forced in donneeforcee(0); at
            ' 120 or below, the code read from the line is kept.
            If montant > 120 Then
                facfse.prest(indexPrestation).codjustifCCAM = "C"
                facfse.prest(indexPrestation).donneeforcee(0) = True
            End If
        End If

        ' A dental grouping raises the module-wide declare32.soinsdentaires flag, which this
        ' method never clears.
        If ZenveLio.interface_entree_tarifs.estsoinsdentaires_lib(Trim(facfse.prest(indexPrestation).regroupementCCAM)) = True Then
            declare32.soinsdentaires = True
        End If

        ' With no card reader and ALD on the sheet, codjustif (not codjustifCCAM) is set to 4.
        If Vitale_declaration.pasdelecteur Then
            If facfse.ident.aldfse = "O" Then
                facfse.prest(indexPrestation).codjustif = 4
            End If
        End If

        'Code de la prestation
        DecSP1(indexPrestation - 1).acte = facfse.prest(indexPrestation).presta_Renamed

        'Coefficient
        DecSP1(indexPrestation - 1).coef = facfse.prest(indexPrestation).coefficient.ToString("G", System.Globalization.CultureInfo.InvariantCulture)

        ' Arrays are reference types, so after this assignment SP_TdecSais and DecSP1 name the
        ' same array. basnomen.verif_forcage_ref then runs last, once every field of the slot is
        ' set.
        SP_TdecSais = DecSP1

        ' Vérification forçage référentiels des bases de données
        basnomen.verif_forcage_ref(indexPrestation)

    End Sub

End Module
