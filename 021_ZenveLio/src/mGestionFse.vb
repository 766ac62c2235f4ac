' Manages stored invoices in a DAO database: rows of stockage_DES hold each invoice's status
' flags, and rows of stockage_FSE hold its SSV blocks. The module resets in-progress transmission
' flags, builds cancellation DREs from transmitted DREs, signs or secures invoices together with
' their associated invoice, exports one invoice as a CSV line, restores, cancels or deletes
' invoices with their associate, and filters unsigned invoices against advanced search criteria.
' The methods share module-level state: the database bdd, the second database base_envoi, the INI
' path tcecini read through GetPrivateProfileint, two public forcing flags, and the recordset
' rsfse. SignerFSEUnique, restaurerOuTraitementManuelFSE and supprimerFSE position rsfse with
' FindFirst and then read or edit whatever row it is on. Option Compare Text makes string
' comparisons case-insensitive, so a type test such as = "D" also matches "d".
Option Compare Text

Imports System.IO
Imports System.Windows.Forms
Imports DAO
Imports Teleservices
Imports Teleservices.declare32
Imports Teleservices.fonctionsCommunes
Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_generales
Imports Teleservices.Structures_publiques_services
Imports ZenveLio.accesbd32
Imports ZenveLio.interface_entree_generale_librairie
Imports ZenveLio.RSP
Imports ZenveLio.Stockage
Imports ZenveLio.Structures_publiques_fse
Imports ZenveLio.mag2035

Namespace ZenveLio
Module mGestionFse

    ''' <summary>
    ''' Public flag. Each call to SignerFSEUnique switches it off on entry, also clears
    ''' forcerCodeSituation, and tells the user that forcing is now disabled.
    ''' </summary>
    Public forcerIdentifiantFacturation As Boolean = False
    ''' <summary>
    ''' Public flag. SignerFSEUnique clears it on entry, either together with
    ''' forcerIdentifiantFacturation or on its own with a separate message.
    ''' </summary>
    Public forcerCodeSituation As Boolean = False

    ''' <summary>
    ''' Sets SDES_TRANS_EN_COURS back to False on every stockage_DES row where it is currently true.
    ''' When the INI option options/debuglog equals 1, it logs progress before, during and after the
    ''' update.
    ''' </summary>
    Public Sub miseAJourTransEnCours()
        ' Remise à jour des drapeaux "trans en cours"
        Dim rstsdd As DAO.Recordset
        Dim nomlog As String

        ' A dynaset is required because the rows are edited in place. Filtering on true limits the
        ' loop to the rows that actually need clearing.
        rstsdd = bdd.OpenRecordset("select SDES_TRANS_EN_COURS from stockage_DES where SDES_TRANS_EN_COURS = true", RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        nomlog = "options"
        ' The debuglog setting is read again before each log line, so each trace point checks the
        ' INI file on its own.
        If GetPrivateProfileint(nomlog, "debuglog", 0, tcecini) = 1 Then
            Log("Envoyerfseselection : apres selection trans en cours")
        End If

        ' On a freshly opened DAO dynaset, RecordCount is at least 1 whenever any row matches.
        ' This makes the test a reliable emptiness check, even though the count is not complete
        ' until the set is fully traversed.
        If rstsdd.RecordCount > 0 Then

            nomlog = "options"
            If GetPrivateProfileint(nomlog, "debuglog", 0, tcecini) = 1 Then
                Log("Envoyerfseselection : avant update trans en cours")
            End If

            ' Each row gets its own Edit/Update pair. Without Update the change would be lost when
            ' MoveNext leaves the row.
            Do Until rstsdd.EOF
                rstsdd.Edit()
                rstsdd.Fields("SDES_TRANS_EN_COURS").Value = False
                rstsdd.Update()
                rstsdd.MoveNext()
            Loop

            nomlog = "options"
            If GetPrivateProfileint(nomlog, "debuglog", 0, tcecini) = 1 Then
                Log("Envoyerfseselection : apres update trans en cours")
            End If

            ' DBEngine.Idle lets the DAO engine finish pending background work after the batch of
            ' updates. It runs only when at least one row was changed.
            UpgradeSupport.DAODBEngine_definst.Idle()

            nomlog = "options"
            If GetPrivateProfileint(nomlog, "debuglog", 0, tcecini) = 1 Then
                Log("Envoyerfseselection : apres idle")
            End If
        End If

        rstsdd.Close()
        rstsdd = Nothing
    End Sub

    ''' <summary>
    ''' Only acts when RSP_dre_annulation_a_generer is True. Each value in rsp_courant.RSPtabdre is
    ''' treated as an associated FSE number, and the DRE that points to it is looked up. For
    ''' example, with RSPtabdre = {120, 135} and a DRE row 40 whose SDES_no_fse_associee is 120,
    ''' EV79DRE_Annul(40) is called, while 135 is skipped if no row references it.
    ''' </summary>
    Public Sub EV79genererDREannulation()

        Dim i As Integer
        Dim rsDREAnnul As DAO.Recordset

        If RSP_dre_annulation_a_generer = True Then
            ' The loop runs from index 0 through UBound inclusive, so every element of the array
            ' is visited.
            For i = 0 To UBound(rsp_courant.RSPtabdre)
                rsDREAnnul = bdd.OpenRecordset("select * from stockage_des where SDES_no_fse_associee=" & rsp_courant.RSPtabdre(i), RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                ' EOF and BOF are both True only for an empty result. Any matching row passes this
                ' test, and only the first matching row is used.
                If rsDREAnnul.EOF <> True Or rsDREAnnul.BOF <> True Then
                    ' A code of 0 or less is never passed on, so EV79DRE_Annul only receives
                    ' positive stockage_des codes.
                    If rsDREAnnul.Fields("sdes_code").Value > 0 Then
                        EV79DRE_Annul(rsDREAnnul.Fields("sdes_code").Value)
                    End If
                End If
                rsDREAnnul.Close()
                rsDREAnnul = Nothing
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Creates a cancellation or rectification DRE from an existing DRE. It checks that the DRE
    ''' exists and belongs to the current practitioner (or the user accepts desynchronised mode), is
    ''' of type 2, and was transmitted. It then duplicates it with DupliquerStockageversdegrade,
    ''' resets every lifecycle field on the copy, rewrites its type-1321 groups, and signs the copy
    ''' with SignerFSEStockee.
    ''' </summary>
    Public Sub EV79DRE_Annul(ByVal dre As Integer)

        Dim lignecmd As String
        Dim noFacture As Integer
        Dim resultat As Integer
        Dim rstsdd As DAO.Recordset
        Dim testArrete As Boolean
        Dim rsident As DAO.Recordset
        Dim groupe As New GroupeSV

        'obtention des check sum actualises du praticien
        rsident = bdd.OpenRecordset("select * from praticien where idps =" & identtableprat, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        'preparation de la ligne de commande pour l'envoi
        Dim txt_champtrans As String = ""
        Call donfds.initnoufds()
        testArrete = False
        ' The number is turned into a string and read back with Val to build the SQL. For example,
        ' dre = 57 gives "57", then 57 in the query.
        lignecmd = CStr(dre)
        rstsdd = bdd.OpenRecordset("select * from stockage_des where sdes_code = " & Val(lignecmd), RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' When the DRE is missing, only a message is shown. Both recordsets are still open and are
        ' closed by the guarded closes at the end of the method.
        If rstsdd.EOF Then
            MsgBox("ERREUR : La DRE numéro " & Val(lignecmd) & " n'a pas été trouvée.", MsgBoxStyle.Exclamation, "TransCAM")
        Else
            ' noFacture starts as the associated FSE number, falling back to the DRE's own number
            ' when there is none. For example, associated 0 with dre 57 gives 57. The value is
            ' replaced by the duplicate's code once duplication runs.
            If NullDonneZero(rstsdd.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                noFacture = NullDonneZero(rstsdd.Fields("SDES_NO_FSE_ASSOCIEE"))
            Else
                noFacture = CInt(lignecmd)
            End If

            Dim desynchro As Boolean = False
            ' Compares the practitioner stored on the DRE with noidentfac of the praticien row for
            ' identtableprat. On a mismatch the user must confirm, and answering No closes both
            ' recordsets and leaves without changes.
            If rstsdd.Fields("sdes_ident_ps").Value <> rsident.Fields("noidentfac").Value Then
                If MsgBox("ATTENTION : Cette DRE a été créée par le praticien " & rstsdd.Fields("sdes_ident_ps").Value & " (" & rstsdd.Fields("sdes_nom_prat").Value & ")" & vbCrLf & vbCrLf & "Voulez-vous créer la DRE d'annulation ou de rectification en mode désynchronisé ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "TransCAM") = vbNo Then
                    rstsdd.Close()
                    rsident.Close()
                    Exit Sub
                End If
                desynchro = True
            End If
            ' rsident is released here on every path that continues, so the final cleanup only has
            ' to close it on the not-found path.
            rsident.Close()
            rsident = Nothing

            ' Type 2 is the only invoice type accepted here. Any other value stops with a message
            ' and closes rstsdd in the final cleanup.
            If rstsdd.Fields("sdes_type_facture").Value <> 2 Then
                MsgBox("ERREUR : La facture numéro " & Val(lignecmd) & " n'est pas une DRE.", MsgBoxStyle.Exclamation, "TransCAM")
            Else

                ' An untransmitted DRE is refused unless FORCAGE_DEBUG/DRE_RA_NE in the INI file
                ' is non-zero, which lets it through for testing.
                If rstsdd.Fields("sdes_transmise").Value = False And GetPrivateProfileint("FORCAGE_DEBUG", "DRE_RA_NE", 0, tcecini) = 0 Then
                    MsgBox("ERREUR : La DRE numéro " & Val(lignecmd) & " n'a pas été transmise.", MsgBoxStyle.Exclamation, "TransCAM")
                    rstsdd.Close()
                    Exit Sub
                End If

                ' DupliquerStockageversdegrade returns the stockage_des code of the new copy, and
                ' 0 means the copy failed, as tested just below. The source recordset is closed
                ' before the copy is reopened under its new code.
                resultat = DupliquerStockageversdegrade(bdd, "stockage", Val(lignecmd), True, False)
                rstsdd.Close()
                rstsdd = Nothing

                noFacture = resultat
                ' Duplication non réussie : on arrête là.
                If noFacture = 0 Then Exit Sub

                ' The copy inherits every status of the source DRE. The Edit below resets it to an
                ' unsigned, untransmitted, unlotted type "G" invoice with no associated FSE, DRE
                ' or invoice, so the normal signing and sending path treats it as new.
                rstsdd = bdd.OpenRecordset("select * from stockage_des where sdes_code = " & noFacture, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

                rstsdd.Edit()
                rstsdd.Fields("sdes_fse_signee").Value = False
                rstsdd.Fields("sdes_regroup_lot").Value = ""
                rstsdd.Fields("sdes_no_lot").Value = 0
                rstsdd.Fields("sdes_trans_en_cours").Value = False
                rstsdd.Fields("sdes_trans_demandee").Value = False
                rstsdd.Fields("sdes_date_demande").Value = System.DBNull.Value
                rstsdd.Fields("sdes_transmise").Value = False
                rstsdd.Fields("sdes_date_trans").Value = System.DBNull.Value
                rstsdd.Fields("sdes_arl").Value = False
                rstsdd.Fields("sdes_date_arl").Value = System.DBNull.Value
                rstsdd.Fields("sdes_acceptee").Value = False
                rstsdd.Fields("sdes_transmise").Value = False
                rstsdd.Fields("sdes_annulee").Value = False
                rstsdd.Fields("sdes_ancien_no_lot").Value = System.DBNull.Value
                rstsdd.Fields("sdes_no_dre_associee").Value = 0
                rstsdd.Fields("sdes_no_facture_associee").Value = 0
                rstsdd.Fields("SDES_TYPE_FSE").Value = "G"

                rstsdd.Update()
                rstsdd.Close()
                rstsdd = Nothing

                ' Traitement des actes : transformation des DRE SYS en SYS
                rstsdd = bdd.OpenRecordset("select * from stockage_fse where SFSE_CODE_STOCK = " & noFacture, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                ' Walks every SSV block of the copy. Only groups of type 1321 are changed: field 3
                ' is blanked to 16 spaces, and field 4 keeps its first three characters followed
                ' by "2". For example, "ABC1" becomes "ABC2".
                While Not rstsdd.EOF

                    groupe.Buffer = rstsdd.Fields("SFSE_SSVBLOC").Value
                    If groupe.TypeDeGroupe = 1321 Then

                        groupe(3) = New String(" "c, 16)
                        groupe(4) = Mid(groupe(4), 1, 3) & "2"

                        rstsdd.Edit()
                        ' The rebuilt buffer is trimmed before it is stored, so trailing padding
                        ' from the blanked field does not end up in SFSE_SSVBLOC.
                        rstsdd.Fields("SFSE_SSVBLOC").Value = Trim(groupe.Buffer)
                        rstsdd.Update()

                    End If
                    rstsdd.MoveNext()
                End While
                rstsdd.Close()
                rstsdd = Nothing

                ' The wait cursor and DoEvents let the UI repaint before the signing call, which
                ' can take a while.
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()

                ' The copy is signed with arguments (False, True). The returned code is stored in
                ' resultat but not examined afterwards.
                resultat = SignerFSEStockee(bdd, "stockage", noFacture, False, True)

                Cursor.Current = declare32.vbnormal


            End If
        End If
        ' Both recordsets can still be open here when an earlier branch only showed a message. On
        ' the success path both were set to Nothing, so the guards skip them.
        If rstsdd IsNot Nothing Then rstsdd.Close()
        If rsident IsNot Nothing Then rsident.Close()

    End Sub

    ''' <summary>
    ''' Signer une FSE dans le stockage. La fonction sécurise aussi les factures parentes (FSE ou DRE associée)
    ''' </summary>
    ''' <param name="idFse">La FSE à signer</param>
    ''' <returns>-1 si ok, 0 sinon</returns>
    Public Function SignerFSEUnique(ByVal idFse As Integer, ByVal proposerSignerToutes As Boolean) As Short
        ' Signs or secures the invoice with code idFse in rsfse, then its associated FSE or DRE,
        ' and optionally every other pending invoice of the same practitioner. It returns -1
        ' unless a failure leaves noFacture non-zero, in which case it returns 0 after a message.
        ' Exceptions also give 0.
        Dim noFacture As Integer

        ' Entering signing always switches off both forcing flags, whatever the outcome of the
        ' signing that follows.
        If forcerIdentifiantFacturation Then
            forcerIdentifiantFacturation = False
            forcerCodeSituation = False
            MsgBox("Desactivation du forcage de l'identifiant de facturation")
        End If

        If forcerCodeSituation Then
            forcerCodeSituation = False
            MsgBox("Desactivation du forcage de la situation")
        End If

        ' Any exception, including reading Fields on an empty recordset, is caught, reported
        ' through erreur, and turned into a return of 0.
        Try
            Dim vStyle As Object
            Dim vTitle As Object
            Dim vMsg As Object
            Dim rechercheFact As DAO.Recordset

            ' Positions the shared rsfse recordset. Every rsfse field read in the rest of the
            ' method comes from the row this lands on.
            rsfse.FindFirst("SDES_CODE = " & Format(idFse, "0"))

            Dim resultat As Boolean = False
            Dim trouve As Boolean = False
            ' First case: an invoice already signed and of type "D" is secured with
            ' SecuriserFactureStockee rather than signed again.
            If rsfse.Fields("SDES_FSE_SIGNEE").Value And rsfse.Fields("SDES_TYPE_FSE").Value = "D" Then
                ' noFacture is set before the call so that, if securing fails, the final message
                ' names this invoice.
                noFacture = rsfse.Fields("SDES_CODE").Value
                resultat = SecuriserFactureStockee(bdd, "stockage", rsfse.Fields("SDES_CODE").Value)
                If resultat Then
                    ' After a successful securing, noFacture is cleared so that no error is shown.
                    ' It is then set to the associated FSE, or failing that the associated DRE,
                    ' which is secured only if it is itself signed and of type "D".
                    noFacture = 0
                    If NullDonneZero(rsfse.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                        noFacture = NullDonneZero(rsfse.Fields("SDES_NO_FSE_ASSOCIEE"))
                    ElseIf NullDonneZero(rsfse.Fields("SDES_NO_DRE_ASSOCIEE")) <> 0 Then
                        noFacture = NullDonneZero(rsfse.Fields("SDES_NO_DRE_ASSOCIEE"))
                    End If

                    If noFacture <> 0 Then
                        rechercheFact = bdd.OpenRecordset("select SDES_CODE, SDES_TYPE_FSE, SDES_FSE_SIGNEE from Stockage_DES where SDES_CODE=" & noFacture, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                        If Not rechercheFact.EOF Then
                            If rechercheFact.Fields("SDES_FSE_SIGNEE").Value And rechercheFact.Fields("SDES_TYPE_FSE").Value = "D" Then
                                resultat = SecuriserFactureStockee(bdd, "stockage", noFacture)
                            End If
                        End If
                        rechercheFact.Close()
                        rechercheFact = Nothing
                    End If

                    ' When requested and the user agrees, every signed type-"D" invoice of the
                    ' same practitioner is secured in turn, along with its associate. The query
                    ' does not exclude the invoice just handled.
                    If proposerSignerToutes Then
                        Dim Requete As String
                        Dim rstsdd As DAO.Recordset
                        Dim ReponseMsgBox As Integer

                        Requete = "select * from Stockage_DES where SDES_FSE_SIGNEE=true AND SDES_TYPE_FSE='D' AND SDES_CODE_PRATICIEN=" & Trim(Str(rsfse.Fields("SDES_CODE_PRATICIEN").Value))
                        rstsdd = bdd.OpenRecordset(Requete, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        ' A recordset that is both EOF and BOF is empty, so no question is asked.
                        If rstsdd.EOF And rstsdd.BOF Then
                            'Il n'y a pas de Fse autres que celle que l'on vient de signer
                        Else
                            ReponseMsgBox = MsgBox("Il existe d'autres factures désynchronisées non signées" & vbCrLf & "Voulez-vous les signer maintenant ?", MsgBoxStyle.YesNo, "TransCAM")
                            If ReponseMsgBox = MsgBoxResult.Yes Then
                                While Not rstsdd.EOF
                                    ' tempoSignatureFseMs is read from the INI file before each
                                    ' invoice. A positive value pauses that many milliseconds
                                    ' between securings, for example 500 gives half a second; 0 or
                                    ' a negative value means no pause.
                                    Dim iTempoSignatureFse As Integer = GetPrivateProfileint("general", "tempoSignatureFseMs", 0, tcecini)
                                    If iTempoSignatureFse > 0 Then
                                        System.Threading.Thread.Sleep(iTempoSignatureFse)
                                    End If
                                    ' resultat and noFacture are overwritten on each iteration, so
                                    ' only the outcome of the last invoice processed reaches the
                                    ' final check.
                                    noFacture = rstsdd.Fields("SDES_CODE").Value
                                    resultat = SecuriserFactureStockee(bdd, "stockage", rstsdd.Fields("SDES_CODE").Value)
                                    If resultat Then
                                        noFacture = 0
                                        If NullDonneZero(rstsdd.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                                            noFacture = NullDonneZero(rstsdd.Fields("SDES_NO_FSE_ASSOCIEE"))
                                        ElseIf NullDonneZero(rstsdd.Fields("SDES_NO_DRE_ASSOCIEE")) <> 0 Then
                                            noFacture = NullDonneZero(rstsdd.Fields("SDES_NO_DRE_ASSOCIEE"))
                                        End If

                                        If noFacture <> 0 Then
                                            rechercheFact = bdd.OpenRecordset("select SDES_CODE, SDES_TYPE_FSE, SDES_FSE_SIGNEE from Stockage_DES where SDES_CODE=" & noFacture, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                                            If Not rechercheFact.EOF Then
                                                If rechercheFact.Fields("SDES_FSE_SIGNEE").Value And rechercheFact.Fields("SDES_TYPE_FSE").Value = "D" Then
                                                    resultat = SecuriserFactureStockee(bdd, "stockage", noFacture)
                                                End If
                                            End If
                                            rechercheFact.Close()
                                            rechercheFact = Nothing
                                        End If
                                    End If
                                    rstsdd.MoveNext()
                                End While
                            End If
                        End If
                        ' Closed on both branches of the question, and also when the set was
                        ' empty.
                        rstsdd.Close()
                        rstsdd = Nothing
                    End If
                Else
                    ' La facture peut être totalement refusée (problèmes de dates de résiliation par exemple)
                    ' Dans ce cas, on ne force pas la signature
                    Dim nomtable As String = "stockage"
                    ' Securing failed. The invoice's signed SSV block is read, and if its group
                    ' type is 150 the invoice is marked unsigned and trouve is set, so the second
                    ' case below signs it afresh. If no signed block exists, reading Fields
                    ' raises, and the Catch returns 0.
                    Dim noenreg As Integer = rsfse.Fields("SDES_CODE").Value
                    rechercheFact = bdd.OpenRecordset("select * from " & nomtable & "_FSE where sfse_code_stock = " & noenreg & " and SFSE_SIGNEE = true", RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    Dim groupe400 As New GroupeSV
                    ' Only the first signed block returned by the query is examined.
                    groupe400.Buffer = rechercheFact.Fields("SFSE_SSVBLOC").Value
                    If groupe400.TypeDeGroupe = 150 Then
                        trouve = True
                        rsfse.Edit()
                        rsfse.Fields("SDES_FSE_SIGNEE").Value = False
                        rsfse.Update()
                    End If
                    rechercheFact.Close()
                    rechercheFact = Nothing
                End If
            End If

            ' Setting General/autoriseSignatureDesynchroFseNonSignee to 1 lets unsigned type-"D"
            ' invoices be signed without the type-150 trigger, and adds type "D" to the batch
            ' query below.
            Dim forcerMaj As Boolean = False
            If 1 = GetPrivateProfileint("General", "autoriseSignatureDesynchroFseNonSignee", 0, tcecini) Then
                forcerMaj = True
            End If

            ' And binds tighter than Or, so the test reads as: (forcerMaj or trouve) and unsigned
            ' and type "D", or unsigned and type E, I, S or G. For example, an unsigned "E" is
            ' always signed; an unsigned "D" with neither flag is skipped, so resultat stays
            ' False.
            If (forcerMaj Or trouve) And
                Not rsfse.Fields("SDES_FSE_SIGNEE").Value And
                rsfse.Fields("SDES_TYPE_FSE").Value = "D" Or
                rsfse.Fields("SDES_FSE_SIGNEE").Value = 0 And
                (rsfse.Fields("SDES_TYPE_FSE").Value = "E" Or rsfse.Fields("SDES_TYPE_FSE").Value = "I" Or rsfse.Fields("SDES_TYPE_FSE").Value = "S" Or rsfse.Fields("SDES_TYPE_FSE").Value = "G") Then

                noFacture = rsfse.Fields("SDES_CODE").Value
                ' SignerFSEStockee returns a Short, and CBool maps any non-zero value to True and
                ' 0 to False.
                resultat = CBool(SignerFSEStockee(bdd, "stockage", rsfse.Fields("SDES_CODE").Value, True, True))
                ' When the conversion gives False, noFacture is cleared and the associated FSE
                ' (or, failing that, the associated DRE) is signed if it is still unsigned. When
                ' it gives True, noFacture keeps this invoice's code.
                If Not resultat Then
                    noFacture = 0
                    If NullDonneZero(rsfse.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                        noFacture = NullDonneZero(rsfse.Fields("SDES_NO_FSE_ASSOCIEE"))
                    ElseIf NullDonneZero(rsfse.Fields("SDES_NO_DRE_ASSOCIEE")) <> 0 Then
                        noFacture = NullDonneZero(rsfse.Fields("SDES_NO_DRE_ASSOCIEE"))
                    End If

                    If noFacture <> 0 Then
                        rechercheFact = bdd.OpenRecordset("select SDES_FSE_SIGNEE from Stockage_DES where SDES_CODE=" & noFacture, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                        If Not rechercheFact.EOF Then
                            If Not rechercheFact.Fields("SDES_FSE_SIGNEE").Value Then
                                resultat = CBool(SignerFSEStockee(bdd, "stockage", noFacture, True, True))
                            End If
                        End If
                        rechercheFact.Close()
                        rechercheFact = Nothing
                    End If

                    ' The batch covers unsigned invoices of the same practitioner of types E, I, S
                    ' and G, plus D when forcerMaj is on, with the same pause and associate
                    ' handling as the securing loop above.
                    If proposerSignerToutes Then
                        Dim Requete As String
                        Dim rstsdd As DAO.Recordset
                        Dim ReponseMsgBox As Integer
                        Dim CriteresTypeFSE As String = ""
                        If forcerMaj Then
                            CriteresTypeFSE = "(SDES_TYPE_FSE='D' OR SDES_TYPE_FSE='E' OR SDES_TYPE_FSE='I' OR SDES_TYPE_FSE='S' OR SDES_TYPE_FSE='G')"
                        Else
                            CriteresTypeFSE = "(SDES_TYPE_FSE='E' OR SDES_TYPE_FSE='I' OR SDES_TYPE_FSE='S' OR SDES_TYPE_FSE='G')"
                        End If
                        ' Str puts a leading space before positive numbers, which Trim removes.
                        ' For example, practitioner 12 without forcerMaj gives
                        ' "...SDES_CODE_PRATICIEN=12 AND (SDES_TYPE_FSE='E' OR ...)".
                        Requete = "select * from Stockage_DES where SDES_FSE_SIGNEE=false AND SDES_CODE_PRATICIEN=" & Trim(Str(rsfse.Fields("SDES_CODE_PRATICIEN").Value) & " AND " & CriteresTypeFSE)
                        rstsdd = bdd.OpenRecordset(Requete, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If rstsdd.EOF And rstsdd.BOF Then
                            'Il n'y a pas de Fse autres que celle que l'on vient de signer
                        Else
                            ReponseMsgBox = MsgBox("Il existe d'autres factures non signées" & vbCrLf & "Voulez-vous les signer maintenant ?", MsgBoxStyle.YesNo, "TransCAM")
                            If ReponseMsgBox = MsgBoxResult.Yes Then
                                While Not rstsdd.EOF
                                    Dim iTempoSignatureFse As Integer = GetPrivateProfileint("general", "tempoSignatureFseMs", 0, tcecini)
                                    If iTempoSignatureFse > 0 Then
                                        System.Threading.Thread.Sleep(iTempoSignatureFse)
                                    End If
                                    noFacture = rstsdd.Fields("SDES_CODE").Value
                                    resultat = CBool(SignerFSEStockee(bdd, "stockage", noFacture, True, True))
                                    If Not resultat Then
                                        noFacture = 0
                                        If NullDonneZero(rstsdd.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                                            noFacture = NullDonneZero(rstsdd.Fields("SDES_NO_FSE_ASSOCIEE"))
                                        ElseIf NullDonneZero(rstsdd.Fields("SDES_NO_DRE_ASSOCIEE")) <> 0 Then
                                            noFacture = NullDonneZero(rstsdd.Fields("SDES_NO_DRE_ASSOCIEE"))
                                        End If

                                        If noFacture <> 0 Then
                                            rechercheFact = bdd.OpenRecordset("select SDES_CODE, SDES_TYPE_FSE, SDES_FSE_SIGNEE from Stockage_DES where SDES_CODE=" & noFacture, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                                            If Not rechercheFact.EOF Then
                                                If Not rechercheFact.Fields("SDES_FSE_SIGNEE").Value Then
                                                    ' Inside the batch, associates are signed with the
                                                    ' last argument False, whereas the other
                                                    ' SignerFSEStockee calls in this method pass True.
                                                    resultat = CBool(SignerFSEStockee(bdd, "stockage", noFacture, True, False))
                                                End If
                                            End If
                                            rechercheFact.Close()
                                            rechercheFact = Nothing
                                        End If
                                    End If
                                    rstsdd.MoveNext()
                                End While
                            End If
                        End If
                        rstsdd.Close()
                        rstsdd = Nothing
                    End If
                End If
            End If

            ' The failure message and a return of 0 need both a False resultat and a non-zero
            ' noFacture. An invoice that matches neither case leaves noFacture at 0 and returns
            ' -1.
            If Not (resultat) And noFacture <> 0 Then
                vTitle = "TransCAM"
                vMsg = "La facture N° " & noFacture & " n'a pas été signée."
                vStyle = vbExclamation
                MsgBox(vMsg, vStyle, vTitle)
                Return 0
            End If

            Return -1
        Catch ex As Exception
            erreur("Impossible de signer la facture : " & ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Exporte une FSE au format CSV, uniquement pour le fichier réclamation
    ''' </summary>
    ''' <param name="numFse">num de la FSE dans le stockage</param>
    ''' <param name="outStream">objet stream où écrire</param>
    Public Function exportFSE_CSV_Pour_Reclamation(ByVal numFse As Integer, ByRef outStream As Stream) As Boolean
        ' Builds one CSV line for a complaint file from invoice numFse and writes it to outStream
        ' in ISO-8859-1. Header values come from the unsigned SSV blocks, while lot, error and
        ' patient details come from stockage_DES, ENVOI_LOT and ERREURS_RSP. It always returns
        ' True.
        Dim requeteSdd As String = "select * from stockage_DES where SDES_CODE = " & numFse
        Dim rsSdd As DAO.Recordset
        rsSdd = bdd.OpenRecordset(requeteSdd, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' Only unsigned blocks are read, in SFSE_CODE order. A later block of a given type
        ' overwrites the values from an earlier one, while 1610 blocks accumulate as acts in that
        ' order.
        Dim requeteSFse As String = "select * from stockage_FSE where (SFSE_SIGNEE = false AND SFSE_CODE_STOCK = " & numFse & ") order by SFSE_CODE"
        Dim rsStockFSE As DAO.Recordset
        rsStockFSE = bdd.OpenRecordset(requeteSFse, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        Dim numIdentifiantFacturation As String = ""
        Dim dateFacturation As String = ""
        Dim nirPS As String = ""
        Dim finInitiale As String = ""
        Dim idPS As String = ""
        Dim nir As String = ""
        Dim lotNaissance As String = ""
        Dim ordNaissance As String = ""
        Dim datenais As String = ""
        Dim regime As String = ""
        Dim caisse As String = ""
        Dim centre As String = ""
        Dim codeSituation As String = ""

        Dim listePresta As List(Of tPresta) = New List(Of tPresta)
        Dim temp As tPresta

        While Not rsStockFSE.EOF
            Dim blocFse As SSVBloc
            ' SSVBuffer2Bloc parses the stored buffer into a typed block whose Fields are indexed
            ' from 0.
            blocFse = InterfaceSSV.SSVBuffer2Bloc(rsStockFSE.Fields("SFSE_SSVBLOC").Value)

            If (blocFse.Type = "1110") Then
                numIdentifiantFacturation = blocFse.Fields(0)
                dateFacturation = blocFse.Fields(2)
            ElseIf blocFse.Type = "1130" Then
                ' The birth lot joins fields 1 and 2 of the 1130 block. It also serves as the NIR
                ' when no 1160 block is present.
                lotNaissance = blocFse.Fields(1) & blocFse.Fields(2)
                datenais = blocFse.Fields(3)
                ordNaissance = blocFse.Fields(4)
            ElseIf blocFse.Type = "1160" Then
                nir = blocFse.Fields(0) & blocFse.Fields(1)
            ElseIf blocFse.Type = "1310" Then
                regime = blocFse.Fields(0)
                caisse = blocFse.Fields(1)
                centre = blocFse.Fields(2)
            ElseIf blocFse.Type = "1410" Then
                codeSituation = blocFse.Fields(0)
            ElseIf blocFse.Type = "1610" Then
                temp = New tPresta()
                temp.codePresta = blocFse.Fields(3)
                temp.dateActe = blocFse.Fields(1)
                listePresta.Add(temp)
            ElseIf blocFse.Type = "1910" Then
                finInitiale = blocFse.Fields(1)
                ' codeSituation comes from the 1410 block, so it only affects idPS if that block
                ' appears before the 1910 block in SFSE_CODE order. A situation of "1" stores "0"
                ' instead of field 2.
                If codeSituation <> "1" Then
                    idPS = blocFse.Fields(2)
                Else
                    idPS = 0
                End If
                nirPS = blocFse.Fields(4)
            End If

            rsStockFSE.MoveNext()
        End While

        ' When no 1160 block was found, the birth lot is used in its place.
        If nir.Length = 0 Then nir = lotNaissance


        Dim rsEnv, rsErreur As DAO.Recordset
        ' The lot number is used as a number against ENV_CODE but as quoted text against
        ' ERSP_NO_LOT. Only the first row of each result is read.
        Dim requeteNoLot As String = "select * from ENVOI_LOT where ENV_CODE = " & rsSdd.Fields("SDES_NO_LOT").Value
        rsEnv = bdd.OpenRecordset(requeteNoLot, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        Dim requeteRsp As String = "select * from ERREURS_RSP where ERSP_NO_LOT = '" & rsSdd.Fields("SDES_NO_LOT").Value & "'"
        rsErreur = bdd.OpenRecordset(requeteRsp, RecordsetTypeEnum.dbOpenDynaset, dbOptions)


        ' On commence par générer la fse
        Dim chaineCSV As String = numIdentifiantFacturation
        ' Column order: billing id, billing date, ARL lot number, request date, error label, error
        ' signing date, practitioner, patient name and first name, birth lot, NIR, birth date,
        ' birth rank, regime+caisse+centre, three amounts, then code and date for each act.
        chaineCSV &= "," & accesAdr.getDateText_DD_MM_YYYY_FromXMLDate(dateFacturation)
        If rsEnv.EOF Then
            ' An empty field keeps the column count unchanged when no ENVOI_LOT row exists, just
            ' as the two commas do for a missing error row.
            chaineCSV &= ","
        Else
            chaineCSV &= "," & videsinull(rsEnv.Fields("ENV_ARL_NO_LOT"))
        End If
        chaineCSV &= "," & rsSdd.Fields("SDES_DATE_DEMANDE").Value
        If Not rsErreur.EOF Then
            chaineCSV &= "," & videsinull(rsErreur.Fields("ERSP_LIBELLE"))
            chaineCSV &= "," & videsinull(rsErreur.Fields("ERSP_DATE_SIGN"))
        Else
            chaineCSV &= ","
            chaineCSV &= ","
        End If
        chaineCSV &= "," & videsinull(rsSdd.Fields("SDES_NOM_PRAT"))
        chaineCSV &= "," & videsinull(rsSdd.Fields("SDES_NOMPATIENT"))
        chaineCSV &= "," & videsinull(rsSdd.Fields("SDES_PRENOMPATIENT"))
        chaineCSV &= "," & lotNaissance
        chaineCSV &= "," & nir
        chaineCSV &= "," & accesAdr.getDateText_DD_MM_YYYY_FromXMLDate(datenais)
        chaineCSV &= "," & ordNaissance
        '### 304095 correction hjregime!
        chaineCSV &= "," & regime & caisse & centre
        ' The three values are in hundredths and are printed with a dot separator. For example,
        ' "2550" becomes 25.5 and "25.5"; the Replace turns a comma decimal, as produced under a
        ' culture that uses one, into a dot.
        chaineCSV &= "," & CStr(CSng(zerosivide(finInitiale) / 100.0)).Replace(",", ".")
        chaineCSV &= "," & CStr(CSng(zerosivide(idPS) / 100.0)).Replace(",", ".")
        chaineCSV &= "," & CStr(CSng(zerosivide(nirPS) / 100.0)).Replace(",", ".")

        ' Puis on génère les actes du patient
        For i As Integer = 0 To listePresta.Count - 1
            chaineCSV &= "," & listePresta(i).codePresta
            chaineCSV &= "," & accesAdr.getDateText_DD_MM_YYYY_FromXMLDate(listePresta(i).dateActe)
        Next

        ' Fin de la syntaxe
        chaineCSV += vbCrLf

        ' ISO-8859-1 gives one byte per character, so accented names survive. The byte count comes
        ' from the encoded array.
        Dim iso8859_1 As System.Text.Encoding = System.Text.Encoding.GetEncoding("iso8859-1")
        Dim byteStr As Byte() = iso8859_1.GetBytes(chaineCSV)
        outStream.Write(byteStr, 0, byteStr.Length)

        rsEnv.Close()
        rsEnv = Nothing
        rsErreur.Close()
        rsErreur = Nothing
        rsStockFSE.Close()
        rsStockFSE = Nothing
        rsSdd.Close()
        rsSdd = Nothing

        ' There is no failure path: errors raised by DAO or the stream propagate to the caller
        ' instead.
        Return True

    End Function

    ''' <summary>
    ''' Writes one ASCII CSV line for invoice numFse from its unsigned SSV blocks: billing id,
    ''' billing date, birth lot, NIR, birth date, birth rank, regime, caisse and centre as separate
    ''' columns, then code, anonymised act and date for each act. Dates are written exactly as
    ''' stored in the blocks. It always returns True.
    ''' </summary>
    Public Function exportFSE_CSV(ByVal numFse As Integer, ByRef outStream As Stream) As Boolean

        Dim requeteSdd As String = "select * from stockage_DES where SDES_CODE = " & numFse
        Dim rsSdd As DAO.Recordset
        rsSdd = bdd.OpenRecordset(requeteSdd, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        Dim requeteSFse As String = "select * from stockage_FSE where (SFSE_SIGNEE = false AND SFSE_CODE_STOCK = " & numFse & ") order by SFSE_CODE"
        Dim rsStockFSE As DAO.Recordset
        rsStockFSE = bdd.OpenRecordset(requeteSFse, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        Dim numIdentifiantFacturation As String = ""
        Dim dateFacturation As String = ""
        Dim nir As String = ""
        Dim lotNaissance As String = ""
        Dim ordNaissance As String = ""
        Dim datenais As String = ""
        Dim regime As String = ""
        Dim caisse As String = ""
        Dim centre As String = ""


        Dim listePresta As List(Of tPresta) = New List(Of tPresta)
        Dim temp As tPresta

        While Not rsStockFSE.EOF
            Dim blocFse As SSVBloc
            blocFse = InterfaceSSV.SSVBuffer2Bloc(rsStockFSE.Fields("SFSE_SSVBLOC").Value)

            ' Same block mapping as the complaint export, without the 1410, 1910 and
            ' 1310-concatenation handling.
            If blocFse.Type = "1110" Then
                numIdentifiantFacturation = blocFse.Fields(0)
                dateFacturation = blocFse.Fields(2)
            ElseIf blocFse.Type = "1130" Then
                lotNaissance = blocFse.Fields(1) & blocFse.Fields(2)
                datenais = blocFse.Fields(3)
                ordNaissance = blocFse.Fields(4)
            ElseIf blocFse.Type = "1160" Then
                nir = blocFse.Fields(0) & blocFse.Fields(1)
            ElseIf blocFse.Type = "1310" Then
                regime = blocFse.Fields(0)
                caisse = blocFse.Fields(1)
                centre = blocFse.Fields(2)
            ElseIf blocFse.Type = "1610" Then
                temp = New tPresta()
                temp.codePresta = blocFse.Fields(3)
                temp.dateActe = blocFse.Fields(1)
                listePresta.Add(temp)
            End If


            rsStockFSE.MoveNext()
        End While

        ' As in the complaint export, the birth lot stands in for a missing NIR.
        If nir.Length = 0 Then nir = lotNaissance

        Dim chaineCSV As String = numIdentifiantFacturation
        chaineCSV &= "," & dateFacturation
        chaineCSV &= "," & lotNaissance
        chaineCSV &= "," & nir
        chaineCSV &= "," & datenais
        chaineCSV &= "," & ordNaissance
        chaineCSV &= "," & regime
        chaineCSV &= "," & caisse
        chaineCSV &= "," & centre

        For i As Integer = 0 To listePresta.Count - 1
            chaineCSV &= "," & listePresta(i).codePresta
            ' Each act contributes three columns: its raw code, the value
            ' Stockage.getActeAnonymise returns for that code, and its date.
            chaineCSV &= "," & Stockage.getActeAnonymise(listePresta(i).codePresta)
            chaineCSV &= "," & listePresta(i).dateActe
        Next

        chaineCSV += vbCrLf


        ' ASCII encoding produces exactly one byte per character, replacing non-ASCII characters
        ' with '?', so chaineCSV.Length matches the byte count.
        outStream.Write(System.Text.Encoding.ASCII.GetBytes(chaineCSV), 0, chaineCSV.Length)

        rsStockFSE.Close()
        rsStockFSE = Nothing
        rsSdd.Close()
        rsSdd = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Permet d'effectuer la restauration d'une fse ou dre
    ''' </summary>
    ''' <param name="numFse">le numero de la fse dans le stockage</param>
    ''' <param name="traitementManuel">Vais passer a false si la restaration est ok, si cest true donc cest un traitement manuel et il faut traiter les tickets a la main (restauration pas seule)</param>
    ''' <returns>a true si l'opération est ok, false sinon</returns>
    Public Function restaurerOuTraitementManuelFSE(ByVal numFse As Integer, ByRef traitementManuel As Boolean) As Boolean

        ' The ByRef flag is reset first, so callers only see True when the user confirms that
        ' manual processing is finished.
        traitementManuel = False
        ' Positions the shared rsfse recordset on the invoice. All later reads and edits apply to
        ' that row.
        rsfse.FindFirst("SDES_CODE = " & Format(numFse, "0"))

        ' On ne peut annuler que les factures dont l'accusé de réception a été reçu
        If rsfse.Fields("SDES_ARL").Value = True _
  And rsfse.Fields("SDES_ANNULEE").Value = False _
  And rsfse.Fields("SDES_ACCEPTEE").Value = False _
  And rsfse.Fields("SDES_ATRAITERMAN").Value = False _
  And rsfse.Fields("SDES_TRAITEMAN").Value = False _
  And Transmit.RecupEtatLot(bdd, CInt(rsfse.Fields("sdes_no_lot").Value)) = EtatLot.ETATLOT_ARLRECU Then
            ' An invoice whose ARL has arrived, which is not cancelled, accepted or flagged for
            ' manual work, and whose lot is in ETATLOT_ARLRECU, is first marked cancelled and to
            ' be handled manually. This routes it into the manual branch below.
            rsfse.Edit()
            rsfse.Fields("SDES_ANNULEE").Value = True
            rsfse.Fields("SDES_ATRAITERMAN").Value = True
            rsfse.Update()
        End If

        ' A non-cancelled invoice returns True at once. A cancelled one with manual work done is
        ' printed and then falls through to False. One awaiting manual work is printed and
        ' confirmed. Any other cancelled invoice is offered for restoration.
        If rsfse.Fields("SDES_ANNULEE").Value = True Then
            If rsfse.Fields("SDES_TRAITEMAN").Value = True Then
                ' Le traitement manuel est terminé
                Transmit.TransImpressionTraitementManuel(rsfse.Fields("SDES_CODE").Value, 0)
            Else
                Dim rsAssociee As DAO.Recordset
                Dim vResp As Object
                Dim vStyle As Object
                Dim vMsg As Object
                Dim vTitle As Object
                If rsfse.Fields("SDES_ATRAITERMAN").Value = True Then
                    Transmit.TransImpressionTraitementManuel(rsfse.Fields("SDES_CODE").Value, 0)
                    vTitle = "TransCAM"
                    vStyle = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo
                    vMsg = "Confirmez-vous que le traitement manuel de la facture N° " & rsfse.Fields("SDES_CODE").Value & " est terminé ?"
                    vResp = MsgBox(vMsg, vStyle, vTitle)
                    ' On Yes, SDES_TRAITEMAN is set and the function returns True with
                    ' traitementManuel True. On No, it falls through to False.
                    If vResp = MsgBoxResult.Yes Then
                        rsfse.Edit()
                        rsfse.Fields("SDES_TRAITEMAN").Value = True
                        rsfse.Update()
                        ' Le traitement manuel est terminé
                        traitementManuel = True
                        Return True
                    End If
                Else
                    vTitle = "TransCAM"
                    vStyle = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo
                    ' The wording depends on which association is set, with the associated FSE
                    ' checked first. These tests read the raw Values, whereas the restoration
                    ' below goes through zerosinull.
                    If rsfse.Fields("SDES_NO_FSE_ASSOCIEE").Value <> 0 Then
                        vMsg = "Vous allez restaurer la DRE N° " & rsfse.Fields("SDES_CODE").Value & " et sa FSE associée. Les informations de réglement et de paiement seront restaurées si elles n'ont pas été supprimées lors de l'annulation." & vbCrLf & vbCrLf & "Etes-vous sûr de vouloir continuer ?"
                    ElseIf rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value <> 0 Then
                        vMsg = "Vous allez restaurer la FSE N° " & rsfse.Fields("SDES_CODE").Value & " et sa DRE associée. Les informations de réglement et de paiement seront restaurées si elles n'ont pas été supprimées lors de l'annulation." & vbCrLf & vbCrLf & "Etes-vous sûr de vouloir continuer ?"
                    Else
                        vMsg = "Vous allez restaurer la facture N° " & rsfse.Fields("SDES_CODE").Value & ". Les informations de réglement et de paiement seront restaurées si elles n'ont pas été supprimées lors de l'annulation." & vbCrLf & vbCrLf & "Etes-vous sûr de vouloir continuer ?"
                    End If
                    vResp = MsgBox(vMsg, vStyle, vTitle)
                    If vResp = MsgBoxResult.Yes Then
                        ' Restoring clears SDES_ANNULEE on this invoice and on one associate,
                        ' opened through base_envoi rather than bdd. When both links are set, the
                        ' associated FSE takes precedence.
                        rsfse.Edit()
                        rsfse.Fields("SDES_ANNULEE").Value = False
                        rsfse.Update()
                        If zerosinull(rsfse.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                            rsAssociee = base_envoi.OpenRecordset("select * from stockage_des where SDES_CODE = " & rsfse.Fields("SDES_NO_FSE_ASSOCIEE").Value, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                            If Not rsAssociee.EOF Then
                                rsAssociee.Edit()
                                rsAssociee.Fields("SDES_ANNULEE").Value = False
                                rsAssociee.Update()
                            End If
                            rsAssociee.Close()
                            rsAssociee = Nothing
                        ElseIf zerosinull(rsfse.Fields("SDES_NO_DRE_ASSOCIEE")) <> 0 Then
                            rsAssociee = base_envoi.OpenRecordset("select * from stockage_des where SDES_CODE = " & rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                            If Not rsAssociee.EOF Then
                                rsAssociee.Edit()
                                rsAssociee.Fields("SDES_ANNULEE").Value = False
                                rsAssociee.Update()
                            End If
                            rsAssociee.Close()
                            rsAssociee = Nothing
                        End If
                        Return True
                    End If
                End If
            End If
        Else
            Return True
        End If

        Return False

    End Function


    ''' <summary>
    ''' Suppression d'une fse ou dre du stockage, cette suppression doit impérativement supprimer aussi les feuilles associés au type de la feuille
    ''' </summary>
    ''' <param name="numFse">le numero de la fse dans le stockage</param>
    ''' <returns>true si l'opération est ok, false sinon</returns>
    Public Function supprimerFSE(ByVal numFse As Integer) As Boolean

        ' Positions the shared rsfse recordset on the invoice to delete. Every later read,
        ' including those after the associate is deleted, still refers to this row.
        rsfse.FindFirst("SDES_CODE = " & Format(numFse, "0"))

        ' On ne peut annuler que les factures dont l'accusé de réception a été reçu
        If rsfse.Fields("SDES_ARL").Value = True _
And rsfse.Fields("SDES_ANNULEE").Value = False _
And rsfse.Fields("SDES_ACCEPTEE").Value = False _
And rsfse.Fields("SDES_ATRAITERMAN").Value = False _
And rsfse.Fields("SDES_TRAITEMAN").Value = False _
And Transmit.RecupEtatLot(bdd, CInt(rsfse.Fields("sdes_no_lot").Value)) = EtatLot.ETATLOT_ARLRECU Then
            ' Same automatic marking as in restaurerOuTraitementManuelFSE: an invoice whose ARL
            ' has arrived and whose lot is in ETATLOT_ARLRECU becomes cancelled and to be handled
            ' manually. The check just below then returns True for it.
            rsfse.Edit()
            rsfse.Fields("SDES_ANNULEE").Value = True
            rsfse.Fields("SDES_ATRAITERMAN").Value = True
            rsfse.Update()
        End If

        ' Impossibilité d'annuler une feuille annulée
        If rsfse.Fields("SDES_ANNULEE").Value = True Then
            Return True
        Else

            Dim rsAssociee As DAO.Recordset
            Dim uniquement As Short
            Dim vResp As Object
            Dim vStyle As Object
            Dim vMsg As Object
            Dim vTitle As Object
            Dim resultat As Short

            vTitle = "TransCAM"
            vStyle = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo
            ' Signed invoices are described as cancelled and restorable, and unsigned ones as
            ' permanently deleted. The associated FSE is checked before the associated DRE.
            If zerosinull(rsfse.Fields("SDES_FSE_SIGNEE")) <> 0 Then
                If zerosinull(rsfse.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                    vMsg = "Vous allez annuler la DRE N° " & rsfse.Fields("SDES_CODE").Value & " et sa FSE associée. Cette feuille pourra éventuellement être restaurée." & vbCrLf & vbCrLf & "Etes-vous sûr de vouloir continuer ?"
                ElseIf zerosinull(rsfse.Fields("SDES_NO_DRE_ASSOCIEE")) <> 0 Then
                    vMsg = "Vous allez annuler la FSE N° " & rsfse.Fields("SDES_CODE").Value & " et sa DRE associée. Cette feuille pourra éventuellement être restaurée." & vbCrLf & vbCrLf & "Etes-vous sûr de vouloir continuer ?"
                Else
                    vMsg = "Vous allez annuler la facture N° " & rsfse.Fields("SDES_CODE").Value & ". Cette feuille pourra éventuellement être restaurée." & vbCrLf & vbCrLf & "Etes-vous sûr de vouloir continuer ?"
                End If
            Else
                If zerosinull(rsfse.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                    vMsg = "Vous allez supprimer la DRE N° " & rsfse.Fields("SDES_CODE").Value & " et sa FSE associée. Cette feuille ne pourra pas être restaurée. " & vbCrLf & vbCrLf & "Etes-vous sûr de vouloir continuer ?"
                ElseIf rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value <> 0 Then
                    vMsg = "Vous allez supprimer la FSE N° " & rsfse.Fields("SDES_CODE").Value & " et sa DRE associée. Cette feuille ne pourra pas être restaurée. " & vbCrLf & vbCrLf & "Etes-vous sûr de vouloir continuer ?"
                Else
                    vMsg = "Vous allez supprimer la facture N° " & rsfse.Fields("SDES_CODE").Value & ". Cette feuille ne pourra pas être restaurée. " & vbCrLf & vbCrLf & "Etes-vous sûr de vouloir continuer ?"
                End If
            End If

            vResp = MsgBoxResult.Yes
            If vResp = MsgBoxResult.Yes Then

                ' Suppression
                If rsfse.Fields("SDES_FSE_SIGNEE").Value <> 0 Then

                    ' Annulation de la fse ou de la dre
                    rsfse.Edit()
                    rsfse.Fields("SDES_ANNULEE").Value = True
                    rsfse.Update()

                    vTitle = "TransCAM"
                    vStyle = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo
                    vMsg = "Voulez-vous supprimer les informations de réglement et de paiement concernant cette facture ?"
                    vResp = MsgBoxResult.Yes

                    If vResp = MsgBoxResult.Yes Then
                        uniquement = mreglement.supprimerreglement(bdd, rsfse.Fields("SDES_CODE").Value)
                        uniquement = mreglement.supprimeractes(bdd, rsfse.Fields("SDES_CODE").Value)
                        ' Suppression eventuel modele 2035
                        If GetPrivateProfileint("general", "lienag2035", 0, tcecini) = 1 Then
                            ' A positive SDES_NO_FACT_TLA takes precedence as the 2035 key. For
                            ' example, 0 there makes the invoice's own SDES_CODE the key.
                            If rsfse.Fields("SDES_NO_FACT_TLA").Value > 0 Then
                                delfseag2035(rsfse.Fields("SDES_NO_FACT_TLA").Value)
                            Else
                                delfseag2035(rsfse.Fields("SDES_CODE").Value)
                            End If
                        End If
                    End If

                    ' Annulation de la dre ou de la fse. 
                    If zerosinull(rsfse.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                        ' The associate is opened through base_envoi. If it is missing, nothing is
                        ' flagged, but the recordset is still closed.
                        rsAssociee = base_envoi.OpenRecordset("select * from stockage_des where SDES_CODE = " & rsfse.Fields("SDES_NO_FSE_ASSOCIEE").Value, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If Not rsAssociee.EOF Then
                            rsAssociee.Edit()
                            rsAssociee.Fields("SDES_ANNULEE").Value = True
                            rsAssociee.Update()
                            If vResp = MsgBoxResult.Yes Then
                                uniquement = mreglement.supprimerreglement(bdd, rsAssociee.Fields("SDES_CODE").Value)
                                uniquement = mreglement.supprimeractes(bdd, rsAssociee.Fields("SDES_CODE").Value)
                                ' Suppression eventuel modele 2035
                                If GetPrivateProfileint("general", "lienag2035", 0, tcecini) = 1 Then
                                    delfseag2035(rsAssociee.Fields("SDES_CODE").Value)
                                End If
                            End If
                        End If
                        rsAssociee.Close()
                        rsAssociee = Nothing
                    ElseIf zerosinull(rsfse.Fields("SDES_NO_DRE_ASSOCIEE")) <> 0 Then
                        rsAssociee = base_envoi.OpenRecordset("select * from stockage_des where SDES_CODE = " & rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If Not rsAssociee.EOF Then
                            rsAssociee.Edit()
                            rsAssociee.Fields("SDES_ANNULEE").Value = True
                            rsAssociee.Update()
                            If vResp = MsgBoxResult.Yes Then
                                uniquement = mreglement.supprimerreglement(bdd, rsAssociee.Fields("SDES_CODE").Value)
                                uniquement = mreglement.supprimeractes(bdd, rsAssociee.Fields("SDES_CODE").Value)
                                ' Suppression eventuel modele 2035
                                If GetPrivateProfileint("general", "lienag2035", 0, tcecini) = 1 Then
                                    delfseag2035(rsAssociee.Fields("SDES_CODE").Value)
                                End If
                            End If
                        End If
                        rsAssociee.Close()
                        rsAssociee = Nothing
                    End If
                    Return True
                Else
                    ' Suppression de la dre ou de la fse non signée et de la fse associée
                    uniquement = mreglement.supprimerreglement(bdd, rsfse.Fields("SDES_CODE").Value)
                    uniquement = mreglement.supprimeractes(bdd, rsfse.Fields("SDES_CODE").Value)
                    ' Suppression eventuel modele 2035
                    If GetPrivateProfileint("general", "lienag2035", 0, tcecini) = 1 Then
                        delfseag2035(rsfse.Fields("SDES_CODE").Value)
                    End If
                    If zerosinull(rsfse.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                        uniquement = mreglement.supprimerreglement(bdd, rsfse.Fields("SDES_NO_FSE_ASSOCIEE").Value)
                        uniquement = mreglement.supprimeractes(bdd, rsfse.Fields("SDES_NO_FSE_ASSOCIEE").Value)
                        ' Suppression eventuel modele 2035
                        If GetPrivateProfileint("general", "lienag2035", 0, tcecini) = 1 Then
                            delfseag2035(rsfse.Fields("SDES_NO_FSE_ASSOCIEE").Value)
                        End If
                        resultat = Stockage.SupprimerStockage(bdd, "stockage", rsfse.Fields("SDES_NO_FSE_ASSOCIEE").Value)
                    ElseIf zerosinull(rsfse.Fields("SDES_NO_DRE_ASSOCIEE")) <> 0 Then
                        uniquement = mreglement.supprimerreglement(bdd, rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value)
                        uniquement = mreglement.supprimeractes(bdd, rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value)
                        ' Suppression eventuel modele 2035
                        If GetPrivateProfileint("general", "lienag2035", 0, tcecini) = 1 Then
                            delfseag2035(rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value)
                        End If
                        resultat = Stockage.SupprimerStockage(bdd, "stockage", rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value)
                    End If

                    ' The invoice's own row is deleted last because the steps above still read its
                    ' association fields through rsfse. The return codes of the deletions are not
                    ' examined.
                    resultat = Stockage.SupprimerStockage(bdd, "stockage", rsfse.Fields("SDES_CODE").Value)

                    Return True
                End If
            Else
                ' La suppression a échoué
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' renvoi true si le bloc fait partie de la convention 2016, donc cette fse correspond a tout les champs renseigner dans params
    ''' </summary>
    ''' <param name="params">Contient les parametres de recherche</param>
    ''' <param name="bloc">Contient le bloc a vérifier</param>
    Public Function fseOkConvention2016(ByVal params As parametresAvancesRecherche, ByVal bloc As SSVBloc) As Boolean
        ' Checks a single SSV block against the search criteria. A block of any other type, or one
        ' whose criteria are empty, passes. The caller rejects an invoice as soon as any one of
        ' its blocks fails.
        If bloc.Type = 1160 And params.nirBenef.Length > 0 Then
            ' The NIR is fields 0 and 1 concatenated, the same construction used by the CSV
            ' exports.
            If bloc.Fields(0) & bloc.Fields(1) <> params.nirBenef Then
                Return False
            End If
        ElseIf bloc.Type = 1130 And params.rangNaissance > 0 Then
            ' The birth rank is compared as an integer, so "02" matches a rangNaissance of 2. A
            ' non-numeric field makes Convert.ToInt32 throw.
            If params.rangNaissance <> Convert.ToInt32(bloc.Fields(4)) Then
                Return False
            End If
        ElseIf bloc.Type = 1310 Then
            ' Regime, caisse and centre are each checked only when a value is given, so any
            ' combination can be searched.
            If params.regime.Length > 0 And params.regime <> bloc.Fields(0) Then
                Return False
            End If
            If params.caisse.Length > 0 And params.caisse <> bloc.Fields(1) Then
                Return False
            End If
            If params.centre.Length > 0 And params.centre <> bloc.Fields(2) Then
                Return False
            End If
        ElseIf bloc.Type = 1610 And (params.debutSoins <> Nothing Or params.finSoins <> Nothing) Then
            ' Field 1 holds the act date as YYYYMMDD. It is rearranged as DD/MM/YYYY and converted
            ' to a Date using the current culture.
            Dim dateActe As Date = Mid(bloc.Fields(1), 7, 2) & "/" & Mid(bloc.Fields(1), 5, 2) & "/" & Mid(bloc.Fields(1), 1, 4)

            ' S'il n'y a que une période, par exemple limite à droite
            If params.finSoins = Nothing Then
                If params.debutSoins > dateActe Then
                    Return False
                End If
            ElseIf params.debutSoins = Nothing Then
                If params.finSoins < dateActe Then
                    Return False
                End If
            ElseIf params.finSoins < dateActe Or params.debutSoins > dateActe Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Renvoi la listes des identifiants des fse possedant la convention 2016
    ''' </summary>
    ''' <param name="params">Contient les parametres pour la recherche des factures possedant la nouvelle convention ammi</param>
    Public Function filtreAvancePourLaRechercheDeLaConvention2016(ByVal params As parametresAvancesRecherche) As List(Of Integer)
        ' Scans every unsigned block in stockage_FSE in SFSE_CODE order and groups consecutive
        ' rows by SFSE_CODE_STOCK. An invoice's code is kept when every one of its blocks passes
        ' fseOkConvention2016. The grouping assumes the blocks of one invoice are contiguous in
        ' that order.
        Dim requeteStockage As String
        Dim rsSSVBloc As DAO.Recordset
        Dim clause As Boolean = False
        Dim listeId As List(Of Integer) = New List(Of Integer)

        ' On s'assure qu'il y ai des champs d'info a traiter
        If params.regime Is Nothing Then
            Return listeId
        End If
        ' When no criterion is set, the result is empty. rangNaissance is not part of this test,
        ' so a search on birth rank alone also returns an empty list.
        If params.regime.Length = 0 And params.caisse.Length = 0 And params.centre.Length = 0 And params.nirBenef.Length = 0 And
                params.debutSoins.Year = 1 And params.finSoins.Year = 1 Then ' Par defaut Visual Est renvoi 01.01.0001
            Return listeId
        End If

        ' -1 is the starting sentinel, replaced by the first row's stock code whenever the table
        ' is not empty.
        Dim codeStocke As Integer = -1
        Dim OkPourFse As Boolean = True
        Dim nbFse As Integer = 0


        ' On récupère les FSE non signées
        requeteStockage = "select * from stockage_FSE where (SFSE_SIGNEE = false) order by SFSE_CODE"
        rsSSVBloc = bdd.OpenRecordset(requeteStockage, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' Priming with the first row means its group is counted as invoice 1 and no change of
        ' group is detected on that row.
        If Not rsSSVBloc.EOF Then
            codeStocke = rsSSVBloc.Fields("SFSE_CODE_STOCK").Value
            nbFse = 1
        End If

        While Not rsSSVBloc.EOF
            Dim Sfse_code_Stock As Integer = rsSSVBloc.Fields("SFSE_CODE_STOCK").Value
            ' A new stock code closes the previous invoice, which is added if none of its blocks
            ' failed. The flag is then reset for the new invoice.
            If Sfse_code_Stock <> codeStocke Then
                If OkPourFse Then listeId.Add(codeStocke)

                OkPourFse = True
                codeStocke = Sfse_code_Stock
                nbFse += 1
            ElseIf OkPourFse = False Then
                rsSSVBloc.MoveNext()
                Continue While
            End If

            Dim bloc As SSVBloc
            bloc = InterfaceSSV.SSVBuffer2Bloc(rsSSVBloc.Fields("sfse_ssvbloc").Value)

            If fseOkConvention2016(params, bloc) = False Then
                OkPourFse = False
            End If

            ' nbFse counts invoices, not rows, so the question comes at the first block of the
            ' 2000th invoice. The clause flag ensures it is asked at most once per call, and
            ' answering No returns the codes collected so far.
            If nbFse Mod 2000 = 0 Then
                If clause = False Then
                    Dim res As DialogResult

                    res = MessageBox.Show("Attention un grand nombre de fse sont présentes, voulez vous continuer ?", "Attention", MessageBoxButtons.YesNo)
                    If res = DialogResult.No Then
                        rsSSVBloc.Close()
                        rsSSVBloc = Nothing
                        Return listeId
                    End If

                    clause = True
                End If
            End If

            rsSSVBloc.MoveNext()
        End While

        rsSSVBloc.Close()
        rsSSVBloc = Nothing

        ' La dernière facture parcourue est prise en compte
        If nbFse > 0 And OkPourFse Then listeId.Add(codeStocke)

        ' Si aucune facture du stockage n'est présente dans la liste (i.e. aucune fses n'est sans ids) mais qu'on a bien des fses, alors on ajoute un identifiant à la liste, pour ne pas avoir une erreur dans le module SSV
        If listeId.Count = 0 And nbFse > 0 Then
            ' With this placeholder added, an empty result can only come from missing criteria, an
            ' empty table or an early stop.
            listeId.Add(999999)
        End If

        Return listeId
    End Function

End Module
End Namespace
