' Manages payment records for invoices: it deletes the payments or acts stored for an invoice
' number, rebuilds the paiements rows of an invoice from its stored groups, and records partial
' payments entered one at a time. enregregfsetla reads the unsigned stockage_FSE rows of a stock
' code in sfse_code order and decodes each one with GroupeSV. Amounts gathered from earlier groups
' carry over and are applied when a Devis1910 group is reached. That group deletes the invoice's
' payments and writes new ones. reglementpartiel fills the shared ereglement structure, updates
' facfse.ident.montanttotalregle and qtepai2035, and sets the carried-over amount fields. Option
' Compare Text makes every string comparison in the module case-insensitive.
Option Compare Text

Imports OpenPop
Imports System.Net.Mail
Imports ZenveLio.interface_entree_generale_librairie

Namespace ZenveLio
Module mreglement
    Public anciencomplementprestationnuit As Double
    Public anciennedatecomplementprestationnuit As Date

    'variable globale
    Public montantareporter As Double
    ''' <summary>
    ''' montantareporter and monnaieareporter hold the amount and currency of the latest payment
    ''' that reglementpartiel recorded with payment type 99.
    ''' </summary>
    Public monnaieareporter As String
    ''' <summary>
    ''' Shared list of partial payments: reglementpartiel increments nbpai and fills pai from index
    ''' 1 onward, so nbpai is both the count and the index of the last payment filled.
    ''' </summary>
    Public ereglement As mpaiements.reglements
    Public complementprestationnuit As Double
    Public complementprestationferie As Double
    Public complementprestationurgence As Double
    Public complementprestationnuitsfi As Double
    Public complementprestationferiesfi As Double
    Public listeIdentifiantsReglements As New List(Of Int16)
    Public listeIdentifiantsTiersPayants As New List(Of Int16)


    ''' <summary>
    ''' Deletes every paiements row whose nofse equals the given number and always returns 0.
    ''' Trim(Str(...)) removes the leading space that Str puts before a non-negative number, so the
    ''' SQL reads "nofse=12" and not "nofse= 12".
    ''' </summary>
    Public Function supprimerreglement(ByRef db As DAO.Database, ByVal nofse As Integer)
        Dim rglmt As DAO.Recordset
        Dim sqlc As String
        Log("Suppression reglements identifiant : " & Trim(Str(nofse)))
        sqlc = "select * from paiements where nofse=" & Trim(Str(nofse)) & ";"
        rglmt = db.OpenRecordset(sqlc, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        ' A recordset with EOF and BOF both true is empty, so nothing is deleted. Otherwise each
        ' row is deleted and MoveNext steps past it, because a deleted row stays current until the
        ' cursor moves.
        If rglmt.EOF And rglmt.BOF Then

        Else
            While Not rglmt.EOF
                rglmt.Delete()
                rglmt.MoveNext()
            End While
        End If
        rglmt.Close()
        rglmt = Nothing
        supprimerreglement = 0
    End Function
    ''' <summary>
    ''' Applies the same pattern as supprimerreglement to the actes table: it deletes every act row
    ''' for the number and always returns 0.
    ''' </summary>
    Public Function supprimeractes(ByRef db As DAO.Database, ByVal nofse As Integer)
        Dim acts As DAO.Recordset
        Dim sqlc As String
        Log("Suppression actes identifiant : " & Trim(Str(nofse)))
        sqlc = "select * from actes where nofse=" & Trim(Str(nofse)) & ";"
        acts = db.OpenRecordset(sqlc, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        If acts.EOF And acts.BOF Then

        Else
            While Not acts.EOF
                acts.Delete()
                acts.MoveNext()
            End While
        End If
        acts.Close()
        acts = Nothing
        supprimeractes = 0
    End Function

    ''' <summary>
    ''' Rebuilds the paiements rows of one invoice from its stored groups. It resolves the invoice
    ''' number to a stockage_DES row and walks the unsigned stockage_FSE rows, carrying rubrique15
    ''' and compte15 from earlier groups. When it reaches a Devis1910 group, it replaces the
    ''' invoice's payments with a patient row, a CPAM row and an optional COMP row, built from the
    ''' group's amount fields.
    ''' </summary>
    Public Sub enregregfsetla(ByVal nofact As Integer)

        Dim gssv As New GroupeSV
        Dim regl As DAO.Recordset
        Dim des As DAO.Recordset
        Dim pai As DAO.Recordset
        Dim i(202) As String
        Dim rubrique15 As String = ""
        Dim compte15 As Double = 0
        Dim rubriques5 As String = ""
        Dim id As Object
        '--------------------------------------------------------------------------------
        If nofact < 1000000 Then
            ' Numbers below 1000000 are taken as the stockage_DES code itself. Larger numbers are
            ' searched in SDES_NO_FACT_TLA instead.
            des = bdd.OpenRecordset("select * from stockage_DES where SDES_CODE = " & CStr(nofact) & "", DAO.RecordsetTypeEnum.dbOpenDynaset,
                                Teleservices.structures_publiques_generales.dbOptions)
        Else
            des = bdd.OpenRecordset("select * from stockage_DES where SDES_NO_FACT_TLA = " & CStr(nofact) & "", DAO.RecordsetTypeEnum.dbOpenDynaset,
                                 Teleservices.structures_publiques_generales.dbOptions)
            If des.EOF = False And des.EOF = False Then
                ' When a row is found, nofact is replaced by its sdes_code. The stockage_FSE query
                ' and every paiements row written below then use this code and not the larger
                ' number that was passed in.
                nofact = des.Fields("sdes_code").Value
            End If
        End If
        '-------------------------------------------------------------------------------
        regl = bdd.OpenRecordset("select * from stockage_FSE where SFSE_CODE_STOCK = " & nofact & " and SFSE_SIGNEE = false order by sfse_code",
                                        DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        ' Only unsigned rows of this stock code are read, in sfse_code order. rubrique15 and
        ' compte15 are never reset inside the loop, so a Devis1410 or Devis1610 group affects a
        ' Devis1910 group only if it comes before it in this order.
        If regl.EOF = False Then
            regl.MoveFirst()

            While regl.EOF = False
                ' Each row's SFSE_SSVBLOC is loaded into the same GroupeSV object. TypeDeGroupe
                ' then decides how its indexed fields gssv(0), gssv(1) and so on are read.
                gssv.Buffer = regl.Fields("SFSE_SSVBLOC").Value
                Select Case gssv.TypeDeGroupe
                    Case GroupeSV.typeGroupe.Devis1410
                        ' Field 0 of the Devis1410 group is kept in rubrique15. The value "1"
                        ' later selects the single patient-paid row and the "PAS DE TIERS PAYANT"
                        ' text.
                        rubrique15 = gssv(0)
                    Case GroupeSV.typeGroupe.Devis1610
                        If i(Val(gssv(0))) <> "" Then

                        Else
                            ' For a Devis1610 line whose field 3 is accepted by
                            ' donfds.estforfaitdentaireCMU, the field 5 amount, converted by
                            ' MontantSSV2Double, is added to compte15. That sum is then taken off
                            ' the total and the patient share below.
                            If donfds.estforfaitdentaireCMU(gssv(3)) Then
                                compte15 = compte15 + MontantSSV2Double(gssv(5))
                            Else

                            End If
                        End If

                    Case GroupeSV.typeGroupe.Devis1910

                        ' Builds a summary text. TOTAL is field 1 minus compte15. Unless
                        ' rubrique15 is "1", AMO is field 2, COMP is field 5 when it is positive,
                        ' and ASSURE is field 3 minus field 5 minus compte15. Example: fields
                        ' 1=100, 2=60, 3=40 and 5=10 with compte15=5 give TOTAL 95, AMO 60, COMP
                        ' 10 and ASSURE 25.
                        rubriques5 = rubriques5 & vbCrLf & "TOTAL : " & (MontantSSV2Double(gssv(1)) - compte15).ToString("0.00") & "€ "
                        If rubrique15 <> "1" Then
                            rubriques5 = rubriques5 & "  AMO : " & MontantSSV2Double(gssv(2)).ToString("0.00") & "€ "
                            If MontantSSV2Double(gssv(5)) > 0 Then
                                rubriques5 = rubriques5 & "  COMP : " & MontantSSV2Double(gssv(5)).ToString("0.00") & "€ "
                                rubriques5 = rubriques5 & "  ASSURE : " & (MontantSSV2Double(gssv(3)) - MontantSSV2Double(gssv(5)) - compte15).ToString("0.00") & "€ "
                            Else
                                rubriques5 = rubriques5 & "  ASSURE : " & (MontantSSV2Double(gssv(3)) - compte15).ToString("0.00") & "€ "
                            End If
                        Else
                            rubriques5 = rubriques5 & " -  PAS DE TIERS PAYANT"
                        End If

                        rubriques5 = rubriques5 & vbCrLf

                        'paiements
                        pai = bdd.OpenRecordset("select * from paiements where nofse = " & nofact & "", DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)

                        ' The invoice's existing paiements rows are deleted first, so the rows
                        ' written below replace them instead of being added to them.
                        If pai.EOF And pai.BOF Then

                        Else
                            While pai.EOF = False
                                pai.Delete()
                                pai.MoveNext()
                            End While

                        End If
                        pai.Close()
                        pai = Nothing

                        ' New identpaiement values continue from the largest value in the whole
                        ' table. zerosinull handles a null maximum, and id is incremented before
                        ' each insert, so the rows receive max+1, max+2 and so on.
                        majcsv.sqlstr = "select max (identpaiement) as [maxpai] from paiements"
                        pai = bdd.OpenRecordset(majcsv.sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
                        ' If the query yields no row, the sub shows a message and returns without
                        ' writing any payment.
                        If pai.EOF And pai.BOF Then
                            MsgBox("Enregistrement des paiements impossible ")
                            Exit Sub
                        Else
                            id = Teleservices.fonctionsCommunes.zerosinull(pai.Fields("maxpai"))
                        End If
                        pai.Close()
                        pai = Nothing

                        ' The table is reopened on this invoice so that AddNew writes into it.
                        ' Every row takes its patient name, patient number and dates from the
                        ' current stockage_DES row. Its montanttotal is field 1 minus compte15,
                        ' and hp is "1".
                        pai = bdd.OpenRecordset("select * from paiements where nofse = " & nofact & "", DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
                        ' When rubrique15 is "1", a single row records the whole net total as both
                        ' paid and due, with the patient as payer. Example: field 1 = 100 and
                        ' compte15 = 5 give 95 paid, 95 due and 95 total.
                        If rubrique15 = "1" Then
                            id = id + 1
                            pai.AddNew()
                            pai.Fields("nofse").Value = nofact
                            pai.Fields("montantpaye").Value = MontantSSV2Double(gssv(1)) - compte15
                            pai.Fields("montantdu").Value = MontantSSV2Double(gssv(1)) - compte15
                            pai.Fields("montanttotal").Value = MontantSSV2Double(gssv(1)) - compte15
                            pai.Fields("novisite").Value = nofact
                            pai.Fields("patient").Value = Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_nompatient"))) & " " & Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_prenompatient")))
                            pai.Fields("hp").Value = "1"
                            pai.Fields("identps").Value = Teleservices.structures_publiques_cps.identtableprat
                            pai.Fields("identpatient").Value = des.Fields("SDES_NOPATIENT").Value
                            pai.Fields("devise").Value = "E"
                            pai.Fields("datefds").Value = des.Fields("sdes_datfse").Value
                            pai.Fields("datepaiement").Value = des.Fields("sdes_datfse").Value
                            pai.Fields("datevisite").Value = des.Fields("sdes_datfse").Value
                            pai.Fields("remisenbanque").Value = ""
                            pai.Fields("banquepayeur").Value = ""
                            pai.Fields("modereglement").Value = "0"

                            pai.Fields("typetierspayant").Value = ""
                            pai.Fields("payeur").Value = Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_nompatient"))) & " " & Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_prenompatient")))

                            pai.Fields("identpaiement").Value = id
                            pai.Update(1, False)
                        Else
                            ' When field 5 is positive, up to three rows are written: a patient
                            ' row if the patient share is positive, a CPAM row due field 2, and a
                            ' COMP row due field 5.
                            If MontantSSV2Double(gssv(5)) > 0 Then
                                ' The patient share is field 3 minus field 5 minus compte15. It is
                                ' recorded as already paid, with nothing due. A share of zero or
                                ' less writes no patient row. With the example numbers it is 40 -
                                ' 10 - 5 = 25.
                                If MontantSSV2Double(gssv(3)) - MontantSSV2Double(gssv(5)) - compte15 > 0 Then
                                    id = id + 1
                                    pai.AddNew()
                                    pai.Fields("nofse").Value = nofact
                                    pai.Fields("montantpaye").Value = MontantSSV2Double(gssv(3)) - MontantSSV2Double(gssv(5)) - compte15
                                    pai.Fields("montantdu").Value = 0
                                    pai.Fields("montanttotal").Value = MontantSSV2Double(gssv(1)) - compte15
                                    pai.Fields("novisite").Value = nofact
                                    pai.Fields("patient").Value = Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_nompatient"))) & " " & Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_prenompatient")))
                                    pai.Fields("hp").Value = "1"
                                    pai.Fields("identps").Value = Teleservices.structures_publiques_cps.identtableprat
                                    pai.Fields("identpatient").Value = des.Fields("SDES_NOPATIENT").Value
                                    pai.Fields("devise").Value = "E"
                                    pai.Fields("datefds").Value = des.Fields("sdes_datfse").Value
                                    pai.Fields("datepaiement").Value = des.Fields("sdes_datfse").Value
                                    pai.Fields("datevisite").Value = des.Fields("sdes_datfse").Value
                                    pai.Fields("remisenbanque").Value = ""
                                    pai.Fields("banquepayeur").Value = ""
                                    pai.Fields("modereglement").Value = "0"

                                    pai.Fields("typetierspayant").Value = ""
                                    pai.Fields("payeur").Value = Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_nompatient"))) & " " & Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_prenompatient")))

                                    pai.Fields("identpaiement").Value = id
                                    pai.Update(1, False)
                                End If
                                ' Third-party row for CPAM: nothing paid yet, field 2 due, and the
                                ' payment type and payer both set to "CPAM".
                                id = id + 1
                                pai.AddNew()
                                pai.Fields("nofse").Value = nofact
                                pai.Fields("montantpaye").Value = 0
                                pai.Fields("montantdu").Value = MontantSSV2Double(gssv(2))
                                pai.Fields("montanttotal").Value = MontantSSV2Double(gssv(1)) - compte15
                                pai.Fields("novisite").Value = nofact
                                pai.Fields("patient").Value = Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_nompatient"))) & " " & Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_prenompatient")))
                                pai.Fields("hp").Value = "1"
                                pai.Fields("identps").Value = Teleservices.structures_publiques_cps.identtableprat
                                pai.Fields("identpatient").Value = des.Fields("SDES_NOPATIENT").Value
                                pai.Fields("devise").Value = "E"
                                pai.Fields("datefds").Value = des.Fields("sdes_datfse").Value
                                pai.Fields("datepaiement").Value = des.Fields("sdes_datfse").Value
                                pai.Fields("datevisite").Value = des.Fields("sdes_datfse").Value
                                pai.Fields("remisenbanque").Value = ""
                                pai.Fields("banquepayeur").Value = ""
                                pai.Fields("modereglement").Value = "0"

                                pai.Fields("typetierspayant").Value = "CPAM"
                                pai.Fields("payeur").Value = "CPAM"

                                pai.Fields("identpaiement").Value = id
                                pai.Update(1, False)
                                ' Third-party row for COMP: nothing paid yet, field 5 due.
                                ' Together with the patient and CPAM rows it accounts for fields 3
                                ' and 2 of the group.
                                id = id + 1
                                pai.AddNew()
                                pai.Fields("nofse").Value = nofact
                                pai.Fields("montantpaye").Value = 0
                                pai.Fields("montantdu").Value = MontantSSV2Double(gssv(5))
                                pai.Fields("montanttotal").Value = MontantSSV2Double(gssv(1)) - compte15
                                pai.Fields("novisite").Value = nofact
                                pai.Fields("patient").Value = Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_nompatient"))) & " " & Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_prenompatient")))
                                pai.Fields("hp").Value = "1"
                                pai.Fields("identps").Value = Teleservices.structures_publiques_cps.identtableprat
                                pai.Fields("identpatient").Value = des.Fields("SDES_NOPATIENT").Value
                                pai.Fields("devise").Value = "E"
                                pai.Fields("datefds").Value = des.Fields("sdes_datfse").Value
                                pai.Fields("datepaiement").Value = des.Fields("sdes_datfse").Value
                                pai.Fields("datevisite").Value = des.Fields("sdes_datfse").Value
                                pai.Fields("remisenbanque").Value = ""
                                pai.Fields("banquepayeur").Value = ""
                                pai.Fields("modereglement").Value = "0"
                                pai.Fields("typetierspayant").Value = "COMP"
                                pai.Fields("payeur").Value = "COMP"
                                pai.Fields("identpaiement").Value = id
                                pai.Update(1, False)
                            Else
                                ' When field 5 is zero or less, the patient share is field 3 minus
                                ' compte15, and only a patient row (if that share is positive) and
                                ' a CPAM row are written. Example: field 3 = 40 and compte15 = 5
                                ' give a paid row of 35.
                                If MontantSSV2Double(gssv(3)) - compte15 > 0 Then
                                    id = id + 1
                                    pai.AddNew()
                                    pai.Fields("nofse").Value = nofact
                                    pai.Fields("montantpaye").Value = MontantSSV2Double(gssv(3)) - compte15
                                    pai.Fields("montantdu").Value = 0
                                    pai.Fields("montanttotal").Value = MontantSSV2Double(gssv(1)) - compte15
                                    pai.Fields("novisite").Value = nofact
                                    pai.Fields("patient").Value = Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_nompatient"))) & " " & Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_prenompatient")))
                                    pai.Fields("hp").Value = "1"
                                    pai.Fields("identps").Value = Teleservices.structures_publiques_cps.identtableprat
                                    pai.Fields("identpatient").Value = des.Fields("SDES_NOPATIENT").Value
                                    pai.Fields("devise").Value = "E"
                                    pai.Fields("datefds").Value = des.Fields("sdes_datfse").Value
                                    pai.Fields("datepaiement").Value = des.Fields("sdes_datfse").Value
                                    pai.Fields("datevisite").Value = des.Fields("sdes_datfse").Value
                                    pai.Fields("remisenbanque").Value = ""
                                    pai.Fields("banquepayeur").Value = ""
                                    pai.Fields("modereglement").Value = "0"

                                    pai.Fields("typetierspayant").Value = ""
                                    pai.Fields("payeur").Value = Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_nompatient"))) & " " & Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_prenompatient")))

                                    pai.Fields("identpaiement").Value = id
                                    pai.Update(1, False)
                                End If
                                ' The CPAM row is written even when the patient share produced no
                                ' row, so each such group leaves at least one payment for the
                                ' invoice.
                                id = id + 1
                                pai.AddNew()
                                pai.Fields("nofse").Value = nofact
                                pai.Fields("montantpaye").Value = 0
                                pai.Fields("montantdu").Value = MontantSSV2Double(gssv(2))
                                pai.Fields("montanttotal").Value = MontantSSV2Double(gssv(1)) - compte15
                                pai.Fields("novisite").Value = nofact
                                pai.Fields("patient").Value = Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_nompatient"))) & " " & Trim(Teleservices.fonctionsCommunes.videsinull(des.Fields("sdes_prenompatient")))
                                pai.Fields("hp").Value = "1"
                                pai.Fields("identps").Value = Teleservices.structures_publiques_cps.identtableprat
                                pai.Fields("identpatient").Value = des.Fields("SDES_NOPATIENT").Value
                                pai.Fields("devise").Value = "E"
                                pai.Fields("datefds").Value = des.Fields("sdes_datfse").Value
                                pai.Fields("datepaiement").Value = des.Fields("sdes_datfse").Value
                                pai.Fields("datevisite").Value = des.Fields("sdes_datfse").Value
                                pai.Fields("remisenbanque").Value = ""
                                pai.Fields("banquepayeur").Value = ""
                                pai.Fields("modereglement").Value = "0"

                                pai.Fields("typetierspayant").Value = "CPAM"
                                pai.Fields("payeur").Value = "CPAM"

                                pai.Fields("identpaiement").Value = id
                                pai.Update(1, False)
                            End If
                        End If
                        ' The payment recordset is closed after each Devis1910 group. A later
                        ' Devis1910 group would therefore delete these rows again and write its
                        ' own.
                        pai.Close()
                        pai = Nothing
                End Select
                regl.MoveNext()
            End While
        Else

        End If
        ' des stays open through the whole loop because every inserted payment reads the patient
        ' fields from it. It is closed only after the last stockage_FSE row.
        regl.Close()
        regl = Nothing
        des.Close()
        des = Nothing
    End Sub

    ''' <summary>
    ''' Adds one partial payment to ereglement and returns 0. It returns -1 after a message when the
    ''' amount is not numeric, no payment mode is chosen, or nine payments are already recorded.
    ''' montantRegle is ByRef and, on success, receives the amount still to pay.
    ''' </summary>
    Public Function reglementpartiel(ByRef montantRegle As String, indexReglement As Integer, typePaiement As Integer, payeur As String, montantAPayer As String,
                                     codeBanque As String, dateEncaissement As String, banqueHorsRegion As Boolean) As Integer

        If Not IsNumeric(montantRegle) Then
            MsgBox("Montant réglé non numérique !")
            reglementpartiel = -1
        Else

            ' A zero amount records nothing and returns 0, but qtepai2035 is still set to the
            ' current payment count.
            If CDbl(montantRegle) = 0 Then
                reglementpartiel = 0
                qtepai2035 = ereglement.nbpai
                Exit Function
            End If
            ' An index of -1 means no payment mode was selected in the caller.
            If indexReglement = -1 Then
                MsgBox("Choisissez un mode de règlement")
                reglementpartiel = -1
                Exit Function
            End If
            ' The counter is incremented before the check, so slots 1 to 9 are used. A tenth
            ' attempt undoes the increment and is refused, and the payments already recorded stay
            ' as they are.
            ereglement.nbpai = ereglement.nbpai + 1
            If ereglement.nbpai > 9 Then
                ereglement.nbpai = ereglement.nbpai - 1
                MsgBox("Plus de règlement partiel possible")
                reglementpartiel = -1
                Exit Function
            End If

            ' The "F" set here is always overwritten by the test that follows: a devisepaiement of
            ' 0 gives "F", and any other value gives "E".
            ereglement.pai(ereglement.nbpai).monnaie = "F"
            If Teleservices.declare32.devisepaiement = 0 Then
                ereglement.pai(ereglement.nbpai).monnaie = "F"
            Else
                ereglement.pai(ereglement.nbpai).monnaie = "E"
            End If
            ' A payment with banqueHorsRegion true is flagged hp 1, and any other payment is
            ' flagged hp 0.
            If banqueHorsRegion = True Then
                ereglement.pai(ereglement.nbpai).hp = 1
            Else
                ereglement.pai(ereglement.nbpai).hp = 0
            End If

            ereglement.pai(ereglement.nbpai).payeur = payeur
            ereglement.pai(ereglement.nbpai).typetp = typePaiement
            ereglement.pai(ereglement.nbpai).modereg = indexReglement


            ereglement.pai(ereglement.nbpai).codbanq = codeBanque
            ereglement.pai(ereglement.nbpai).datenc = dateEncaissement

            ' montantpaye keeps the amount as entered. The running total
            ' facfse.ident.montanttotalregle adds the same amount after passing it through
            ' conversiondevisetarif.
            ereglement.pai(ereglement.nbpai).montantpaye = CDbl(montantRegle)
            facfse.ident.montanttotalregle = facfse.ident.montanttotalregle + conversiondevisetarif(CDbl(montantRegle))
            ' The remaining balance is montantAPayer minus the running total, passed through
            ' conversiondevisepaiement and written back to montantRegle with two decimals.
            ' Example: if the conversions leave values unchanged, a total of 50 with 20 already
            ' paid and 10 entered gives a running total of 30 and montantRegle "20.00".
            montantRegle = mpaiements.conversiondevisepaiement(CDbl(montantAPayer) - facfse.ident.montanttotalregle).ToString("0.00")
            reglementpartiel = 0
            ' qtepai2035 follows nbpai. A payment of type 99 stays in ereglement, but its amount
            ' and currency are copied into montantareporter and monnaieareporter and it is left
            ' out of qtepai2035.
            qtepai2035 = ereglement.nbpai
            If ereglement.pai(ereglement.nbpai).typetp = 99 Then
                montantareporter = ereglement.pai(ereglement.nbpai).montantpaye
                monnaieareporter = ereglement.pai(ereglement.nbpai).monnaie
                qtepai2035 = qtepai2035 - 1
            End If

        End If

    End Function

End Module
End Namespace
