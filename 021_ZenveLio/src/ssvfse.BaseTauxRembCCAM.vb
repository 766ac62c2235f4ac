' Computes the CCAM reimbursement base and rate for one work line of the claim, and provides four
' helpers: a price-table lookup that tells whether an NGAP act has any tariff row, two classifiers
' that flag a billed line as dental/prosthetic or LPP, and a modifier price calculator. The CCAM
' routine reads the shared claim state (facfse, saisiefse(indc), situcps(situec), VITALE and
' benec) and writes its results back into facfse.wprestCCAM(ligneWork). It calls
' appliqueModificateursManuel only when CCAM_ActeExiste does not find the act. Option Compare Text
' makes every string comparison here case-insensitive, so codes such as "dent" or "n" also match.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports Teleservices

Namespace ZenveLio
Partial Public Module ssvfse
    ''' <summary>
    ''' Returns True when the prixprest table (suffixed by posteuro) holds any row for the act. It
    ''' tries six queries from strictest to loosest and stops at the first one that returns rows:
    ''' specialty, zone and convention within today's validity window; specialty within the window;
    ''' specialty 0 within the window; then the same three without the window. Specialty, zone and
    ''' convention come from Fields(13), (14) and (12) of situcps(situec).
    ''' </summary>
    Public Function NGAP_acteCompatibleAvecSpecialite(ByVal acte As String) As Boolean
        Dim dateduj As Date
        Dim rs As DAO.Recordset
        ' Single quotes are doubled so that an act code containing an apostrophe stays inside the
        ' SQL string literal.
        Dim acteSql As String = Replace(Trim(acte), "'", "''")

        ' Today's date is formatted as MM/dd/yyyy between # signs, the date literal form that DAO
        ' SQL expects.
        dateduj = Now


        sqlstr = "select * from prixprest" & posteuro & " where specia=" & CInt(situcps(situec).Fields(13)) & " and zonetarif=" & situcps(situec).Fields(14) & " and convention=" & situcps(situec).Fields(12) & " and prestation='" & acteSql & "' " & "AND debutvalid <= #" & Format(dateduj, "MM/dd/yyyy") & "# and finvalid >= #" & Format(dateduj, "MM/dd/yyyy") & "#" & "order by debutvalid desc"
        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' EOF and BOF both True means the recordset is empty; each fallback closes the previous
        ' recordset before opening the next one.
        If rs.EOF And rs.BOF Then
            rs.Close()
            rs = Nothing
            sqlstr = "select * from prixprest" & posteuro & " where specia=" & CInt(situcps(situec).Fields(13)) & " and prestation='" & acteSql & "' " & "AND debutvalid <= #" & Format(dateduj, "MM/dd/yyyy") & "# and finvalid >= #" & Format(dateduj, "MM/dd/yyyy") & "#" & "order by debutvalid desc"
            rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If
        If rs.EOF And rs.BOF Then
            rs.Close()
            rs = Nothing
            ' Specialty 0 rows are tried only after the practitioner's own specialty fails, and
            ' with no zone or convention filter.
            sqlstr = "select * from prixprest" & posteuro & " where specia=0" & " and prestation='" & acteSql & "' " & "AND debutvalid <= #" & Format(dateduj, "MM/dd/yyyy") & "# and finvalid >= #" & Format(dateduj, "MM/dd/yyyy") & "#" & "order by debutvalid desc"
            rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If
        If rs.EOF And rs.BOF Then
            rs.Close()
            rs = Nothing
            ' From here on the debutvalid/finvalid window is dropped, so a row that has expired or
            ' is not yet valid still counts.
            sqlstr = "select * from prixprest" & posteuro & " where specia=" & CInt(situcps(situec).Fields(13)) & " and zonetarif=" & situcps(situec).Fields(14) & " and convention=" & situcps(situec).Fields(12) & " and prestation='" & acteSql & "' order by debutvalid desc"
            rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If
        If rs.EOF And rs.BOF Then
            rs.Close()
            rs = Nothing
            sqlstr = "select * from prixprest" & posteuro & " where specia=" & CInt(situcps(situec).Fields(13)) & " and prestation='" & acteSql & "' order by debutvalid desc"
            rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If
        If rs.EOF And rs.BOF Then
            rs.Close()
            rs = Nothing
            sqlstr = "select * from prixprest" & posteuro & " where specia=0" & " and prestation='" & acteSql & "' order by debutvalid desc"
            rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If

        ' Only the existence of a row matters, so the sort order has no effect on the result; the
        ' recordset is closed on both outcomes.
        If (rs.EOF And rs.BOF) = False Then
            NGAP_acteCompatibleAvecSpecialite = True
            rs.Close()
            rs = Nothing
            Exit Function
        Else
            NGAP_acteCompatibleAvecSpecialite = False
            rs.Close()
            rs = Nothing
        End If
    End Function

    ''' <summary>
    ''' True for a CCAM line with a non-empty regroupement whose prescont.groupefonctgeneral is
    ''' "DENT", or for a non-CCAM line whose act code is PRO or SPR. saisiefse(ind1).prestfac(ind2)
    ''' gives the index into facfse.prest.
    ''' </summary>
    Public Function prestasoinsdentairesat(ByVal ind1 As Short, ByVal ind2 As Short) As Boolean
        ' écriture des normes de facturation Dentaire Ortho Prothétique
        ' écriture des normes AT/MP et repport FE
        Dim AtMp As Boolean = False
        ' chargeprestadivqual runs with the same indexes before prescont.groupefonctgeneral is
        ' read below.
        chargeprestadivqual(ind1, ind2)

        If facfse.prest(CInt(saisiefse(ind1).prestfac(ind2))).prestaCCAM = True Then
            If facfse.prest(CInt(saisiefse(ind1).prestfac(ind2))).regroupementCCAM <> "" Then
                If prescont.groupefonctgeneral = "DENT" Then
                    AtMp = True
                End If
            End If
        Else
            If facfse.prest(CInt(saisiefse(ind1).prestfac(ind2))).presta_Renamed <> "" Then
                If facfse.prest(CInt(saisiefse(ind1).prestfac(ind2))).presta_Renamed = "PRO" Or facfse.prest(CInt(saisiefse(ind1).prestfac(ind2))).presta_Renamed = "SPR" Then
                    AtMp = True
                End If
            End If
        End If
        prestasoinsdentairesat = AtMp
    End Function
    ''' <summary>
    ''' Follows the same pattern as prestasoinsdentairesat, but flags CCAM lines in group "LPP" and
    ''' non-CCAM codes PA, COR, DVO and PAN.
    ''' </summary>
    Public Function prestaLPPat(ByVal ind1 As Short, ByVal ind2 As Short) As Boolean
        ' écriture des normes de facturation Dentaire Ortho Prothétique
        ' écriture des normes AT/MP et repport FE

        Dim atmp As Boolean = False
        chargeprestadivqual(ind1, ind2)

        If facfse.prest(CInt(saisiefse(ind1).prestfac(ind2))).prestaCCAM = True Then
            If facfse.prest(CInt(saisiefse(ind1).prestfac(ind2))).regroupementCCAM <> "" Then
                If prescont.groupefonctgeneral = "LPP" Then
                    atmp = True
                End If
            End If
        Else
            If facfse.prest(CInt(saisiefse(ind1).prestfac(ind2))).presta_Renamed <> "" Then
                If facfse.prest(CInt(saisiefse(ind1).prestfac(ind2))).presta_Renamed = "PA" Or facfse.prest(CInt(saisiefse(ind1).prestfac(ind2))).presta_Renamed = "COR" Or facfse.prest(CInt(saisiefse(ind1).prestfac(ind2))).presta_Renamed = "DVO" Or facfse.prest(CInt(saisiefse(ind1).prestfac(ind2))).presta_Renamed = "PAN" Then
                    atmp = True
                End If
            End If
        End If
        prestaLPPat = atmp
    End Function

    ''' <summary>
    ''' For each non-blank modifier in slots 1 to 4, adds its flat amount, which is stored in cents,
    ''' and a percentage derived from its rate in thousandths. Percentages always apply to the
    ''' original price prixDuBase, so they do not compound. Example: a price of 50.00 with one
    ''' modifier of amount 1500 and rate 1200 gives 50 + 15 + 50 × 0.2 = 75.00.
    ''' </summary>
    Public Function appliqueModificateursManuel(ByVal tableauModifsCCAM As tableaumodificateursCCAM, ByVal prixUnitaire As Double) As Double
        Dim nModif, tx As Integer
        Dim montantForfaitAuxiliaire As Decimal
        Dim txForfaitAuxilaire As Integer
        Dim modif As String
        Dim prixDuBase As Double
        prixDuBase = prixUnitaire
        For nModif = 1 To 4
            modif = Trim(tableauModifsCCAM.modAMO(nModif))
            If modif.Length > 0 And modif <> " " Then
                If CCAM_getForfaitModificateur(facfse.ident.datfse, modif, montantForfaitAuxiliaire) = True Then
                    prixUnitaire += (Convert.ToDouble(montantForfaitAuxiliaire) / 100#)
                End If
                If CCAM_getTauxModificateur(facfse.ident.datfse, modif, txForfaitAuxilaire) = True Then
                    ' A rate of 1000 leaves the price unchanged, 1200 adds 20% and 500 removes
                    ' 50%.
                    tx = txForfaitAuxilaire - 1000
                    prixUnitaire = prixUnitaire + (prixDuBase * (CDbl(tx) / 1000.0))
                End If
            End If
        Next
        Return prixUnitaire
    End Function

    ''' <summary>
    ''' Fills the base, theoretical AMO base, base without flat fee and reimbursement rate of
    ''' facfse.wprestCCAM(ligneWork). When benec converts to False, the base is zeroed unless
    ''' wdonneeforcee(2) is set, and the rate is zeroed in every case.
    ''' </summary>
    Public Sub CalculBaseTauxRembW_140_CCAM(ByRef ligneWork As Integer, ByVal datePrestation As Date)
        Dim sansValeur As Boolean

        Dim dconv As String = ""
        Dim dregi, dzone As String
        ' benec also serves as the index into VITALE.benef further down.
        Dim poscip As Boolean = benec

        If poscip Then
            ' sansValeur is the inverse of actes_en_serie.
            If facfse.ident.actes_en_serie = False Then 'topo 165 mars 2014
                sansValeur = True
            Else
                sansValeur = False
            End If

            ' If the line's executant has no identifier, specialty and zone come from situcps
            ' fields 13 and 14; otherwise they come from the executant itself.
            If Trim(saisiefse(indc).executantligne.numident) = "" Then
                dregi = situcps(situec).Fields(13)
                dzone = situcps(situec).Fields(14)
            Else
                dregi = saisiefse(indc).executantligne.specia
                dzone = saisiefse(indc).executantligne.zonetarif
            End If

            Dim dtype As String = "N"
            Dim dpartic As String = "N"

            ' La variable locale suivante doit être déclarée caractère !
            Dim dpersonjustif As String

            ' dpartic is "O" only for justification code "3".
            If facfse.wprestCCAM(ligneWork).wcodjustifccam = "3" Then    'topo133 06 2013
                dpartic = "O"
            Else
                dpartic = "N"
            End If

            If facfse.ident.actenouveaune Then
                dpersonjustif = "O"
            Else
                dpersonjustif = "N"
            End If

            ' If CCAM_ActeExiste finds the act on the service date, it goes through BC99_Work with
            ' the convention field. Otherwise the base is built here from the unit price returned
            ' by rechercheActeCCAMBase plus the manual modifiers, then rounded by arrondi1.
            If CCAMmod.CCAM_ActeExiste(datePrestation, facfse.wprestCCAM(ligneWork).wacteCCAM) Then

                mControlesCCAM.BC99_Work(situcps(situec).Fields(12), datePrestation)

            Else

                'recup info qui sert ensuite à Tauremb
                Dim infoActeCCAM As interface_entree_CCAM.infoActeCCAM = interface_entree_CCAM.rechercheActeCCAMBase(facfse.wprestCCAM(ligneWork).wacteCCAM)
                facfse.wprestCCAM(ligneWork).wbaseremb = appliqueModificateursManuel(facfse.wprestCCAM(ligneWork).wmodCCAM, Convert.ToDouble(infoActeCCAM.prixUnitaire))
                facfse.wprestCCAM(ligneWork).wbaseremb = arrondi1(facfse.wprestCCAM(ligneWork).wbaseremb)

                facfse.wprestCCAM(ligneWork).wbaserembthAMO = facfse.wprestCCAM(ligneWork).wbaseremb

                'topo GEL1470 07/2019
                If facfse.wprestCCAM(ligneWork).wassociationCCAM = "2" Then

                    ' Association code "2" halves the base and rounds it to cents, so 75.00
                    ' becomes 37.50, and the result is written to both the theoretical base and
                    ' the billed base. The amount goes through a string conversion first.
                    Dim pu_convCCAM As Double = CDbl(interface_entree_generale_librairie.MontantPoint2Virgule(CStr(facfse.wprestCCAM(ligneWork).wbaseremb))) / 2
                    facfse.wprestCCAM(ligneWork).wbaserembthAMO = Math.Round(pu_convCCAM * 100) / 100
                    facfse.wprestCCAM(ligneWork).wbaseremb = facfse.wprestCCAM(ligneWork).wbaserembthAMO

                End If

                'base remb hors forfait technique
                'topo GEL1470 07/2019
                facfse.wprestCCAM(ligneWork).wbaserembhorsforfait = facfse.wprestCCAM(ligneWork).wbaseremb
                ' A paid amount lower than the base is raised to the base; a paid amount higher
                ' than the base is kept.
                If facfse.wprestCCAM(ligneWork).wbaseremb > facfse.wprestCCAM(ligneWork).wmontantpaye Then
                    facfse.wprestCCAM(ligneWork).wmontantpaye = facfse.wprestCCAM(ligneWork).wbaserembthAMO ' Si on a une baseremb SECU superieure au Tarif AM alors on xte la montant paye
                End If

            End If
            ' Without a card (a claim flagged sansvitale, or degraded mode with no card present),
            ' the situation argument is facfse.ident.situationsansvitale. Otherwise it is the
            ' result of voirald at the entry date followed by getCodeSituationADate for that same
            ' date. All other arguments are identical between the two calls.
            If facfse.ident.fsesansvitale Or (facfse.ident.mode_degrade And vitale_presente = False) Then  'Min27 04/2011
                'CV non presente
                Dim regimeCV As Short : regimeCV = Val(VITALE.assure.Fields(VITALE_CODE_REGIME))
                ' The birth date is rebuilt from its yyyymmdd characters, so "20120315" becomes
                ' "15/03/2012".
                Tauremb.tauxrembCCAM(regimeCV, typps, Val(dregi), facfse.ident.situationsansvitale, saisiefse(indc).wald, facfse.ident.accfse, CDate(saisiefse(indc).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, sansValeur, facfse.wprestCCAM(ligneWork).wacteCCAM, True, facfse.wprestCCAM(ligneWork).wbaseremb, facfse.wprestCCAM(ligneWork).wbaserembhorsforfait, facfse.wprestCCAM(ligneWork).wbaserembthAMO, 1, VITALE.assure.Fields(VITALE_CODE_GESTION), dtype, dpartic, dpersonjustif, facfse.wprestCCAM(ligneWork).wtauxremb, dconv, facfse.wprestCCAM(ligneWork).wcodjustifccam, ligneWork, indc, facfse.wprestCCAM(ligneWork).wdonneeforcee(0), facfse.wprestCCAM(ligneWork).wregroupementCCAM, facfse.wprestCCAM(ligneWork).wdonneeforcee(4))
            Else
                Dim regimeCV As Short : regimeCV = Val(VITALE.assure.Fields(VITALE_CODE_REGIME))
                Tauremb.tauxrembCCAM(regimeCV, typps, Val(dregi), CStr(interface_entree_vitale.voirald(benec, date_de_reference_AMO, CDate(saisiefse(indc).datesaisie)) & getCodeSituationADate(CDate(saisiefse(indc).datesaisie))), saisiefse(indc).wald, facfse.ident.accfse, CDate(saisiefse(indc).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, sansValeur, facfse.wprestCCAM(ligneWork).wacteCCAM, True, facfse.wprestCCAM(ligneWork).wbaseremb, facfse.wprestCCAM(ligneWork).wbaserembhorsforfait, facfse.wprestCCAM(ligneWork).wbaserembthAMO, 1, VITALE.assure.Fields(VITALE_CODE_GESTION), dtype, dpartic, dpersonjustif, facfse.wprestCCAM(ligneWork).wtauxremb, dconv, facfse.wprestCCAM(ligneWork).wcodjustifccam, ligneWork, indc, facfse.wprestCCAM(ligneWork).wdonneeforcee(0), facfse.wprestCCAM(ligneWork).wregroupementCCAM, facfse.wprestCCAM(ligneWork).wdonneeforcee(4))
            End If

            ' This runs after tauxrembCCAM, so an "N" exceptional-refund flag overrides whatever
            ' base and rate that call set.
            If facfse.wprestCCAM(ligneWork).wremboursementexceptionnelCCAM = "N" Then
                facfse.wprestCCAM(ligneWork).wbaseremb = 0
                facfse.wprestCCAM(ligneWork).wtauxremb = 0
            End If

            ' Passes ligneWork - 1 rather than ligneWork, and the returned value is not acted on.
            If mControlesCCAM.TC4TC5_LigneWork(ligneWork - 1, datePrestation, "N", situcps(situec).Fields(12)) = False Then
            End If

        Else
            If facfse.wprestCCAM(ligneWork).wdonneeforcee(2) = False Then
                facfse.wprestCCAM(ligneWork).wbaseremb = 0
            End If

            facfse.wprestCCAM(ligneWork).wtauxremb = 0
        End If
    End Sub

End Module

End Namespace
