' Creates or reopens a patient's consultation, and deletes consultations and receipts (recettes)
' along with the rows tied to them. init_consult searches the shared consult recordset for a
' consultation on the given date and either reuses it or inserts a new consult_data row through
' SqlInit, SqlAjout and SqlInsert. It leaves the result in the shared num_consult. efface_consult
' may first remove a linked payment through efface_recette and a linked FSE, then deletes the
' consultation and its unpaid entries and clears num_consult. efface_recette releases or deletes
' the unpaid entries and payments that point to a receipt before deleting the receipt itself.
' init_consult and efface_consult change the index and current record of the shared consult
' recordset.
Option Compare Text
Imports Teleservices
Imports Teleservices.StringUtil
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module communTeltarex


    ''' <summary>
    ''' Leaves in num_consult the consultation to work on for NumPatient at sDateConsult.
    ''' num_consult is also read as input: when it is positive on entry, the search loop is skipped
    ''' and no row is created, so the existing number is kept. A zero value allows the search and
    ''' reuse; a negative value forces creation.
    ''' </summary>
    Public Sub init_consult(ByRef NumMedecin As Integer, ByVal NumPatient As Integer, ByRef sDateConsult As String, ByRef sNomConsult As String, Optional ByRef bflagTLA As Boolean = False)
        Dim cod, commentaire_tmp, motif_tmp, Codecr As String
        Dim num_var As Integer, i As Short, lastconsult As Integer
        Dim rConsult As DAO.Recordset = Nothing
        Dim strWhere, strchamp, strOrder, strSQLfrom, Texte_tla As String

        'par ordre décroissant, on prend la consult immédiatement avant celle du jour
        BaseUtil.IndexEnr(consult, "num_patient-date-num")
        ' Seeks the patient's last consultation up to the far date 1/1/3000. num_derniere_consult
        ' is set only when that row belongs to both this patient and NumMedecin; otherwise it
        ' keeps its previous value.
        consult.Seek("<=", NumPatient, "1/1/3000", 1)
        If Not NoMatch(consult) And Not consult.EOF Then
            If consult.Fields("num_patient").Value = NumPatient And consult.Fields("num_medecin").Value = NumMedecin Then
                num_derniere_consult = consult.Fields("num").Value
            End If
        End If
        ' Table recordsets take a range seek, so the cursor lands on the first row at or after the
        ' date and the loop walks forward. Other recordset types use an exact seek on the
        ' two-field index instead.
        If consult.Type = DAO.RecordsetTypeEnum.dbOpenTable Then
            BaseUtil.IndexEnr(consult, "num_patient-date-num")
            'recherche descendante de la consultation pour le patient et la date (avec heure) = sDateConsult
            'se positionner à la date recherchée
            'attention num index doit rester à 1
            BaseUtil.SeekEnr(consult, ">=", NumPatient, sDateConsult, 1, Nothing, Nothing)
        Else
            BaseUtil.IndexEnr(consult, "num_patient-date")
            BaseUtil.SeekEnr(consult, "=", NumPatient, sDateConsult, Nothing, Nothing, Nothing)
        End If

        'on cherche la consult pour le patient ce médecin et cette date avec la meme heure à la minute près
        lastconsult = -1
        ' Keeps the number of the last row, in index order, that has this patient, exactly this
        ' date value and NumMedecin. Other doctors' rows at that date are passed over, and the
        ' loop stops at the first row with another patient or date.
        While Not consult.NoMatch And Not consult.EOF And num_consult = 0

            If consult.Fields("num_patient").Value <> NumPatient Or consult.Fields("date").Value <> CDate(sDateConsult) Then
                Exit While
            End If
            If consult.Fields("num_medecin").Value = NumMedecin Then
                lastconsult = consult.Fields("num").Value
            End If
            consult.MoveNext()
        End While

        'si la consult d'aujourd'hui existe deja
        Dim createConsult As Boolean
        ' Example: the loop finds row 42 and the user answers No, so num_consult becomes 42 and
        ' nothing is inserted. If the user answers Yes, or this is a TLA call, num_consult stays 0
        ' and a new row is created. The dialog's default button is No.
        If lastconsult >= 0 Then
            createConsult = True
            If bflagTLA Then
                createConsult = True   'nouvelle consult pour la tla
            Else
                If MsgBox("Une consultation existe à la date du " & sDateConsult & " avec le Patient " + tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value + CrLf + "Voulez-vous en créer une nouvelle ?", vbYesNo + vbQuestion + vbDefaultButton2 + vbCritical) = vbNo Then
                    createConsult = False
                End If
            End If
            If Not createConsult Then num_consult = lastconsult
        End If
        FlgCreationConsult = False
        If num_consult <= 0 Then
            FlgCreationConsult = True
            ' La nouvelle consultation n'a pas encore de feuille de soins enregistrée.
            structuresGeneralesTeltarexTranscam.enr_fse = 0
            ' CtrlNbRecordDemo is given the limit 500 for consult_data; when it returns False, the
            ' message is shown and FinPgm is called.
            If flg_demo Then
                If Not CtrlNbRecordDemo(500, "consult_data") Then
                    MsgBox("Vous avez dépassé le nombre maximum de consultations pour la version de démonstration !", vbOKOnly + vbCritical, "Démonstration")
                    FinPgm()
                End If
            End If

            'se positionner sur le dernier texte (et motif) (num le plus grand) avec le patient que l'on copie pour la nouvelle consultation
            BaseUtil.IndexEnr(consult, "num_patient-date-num")
            ' Positions on the patient's latest consultation so that its motif and text can be
            ' carried into the new row.
            BaseUtil.SeekEnr(consult, "<=", NumPatient, "1/1/3000", 1, Nothing, Nothing)
            commentaire_tmp = ""

            ' motif_tmp is filled only together with commentaire_tmp, and it is read only when
            ' commentaire_tmp is not empty.
            If Not NoMatch(consult) Then
                If consult.Fields("num_patient").Value = NumPatient Then
                    commentaire_tmp = consult.Fields("texte").Value
                    motif_tmp = consult.Fields("motif").Value
                End If
            End If

            ' creation de la nouvelle consultation
            SqlInit()
            ' The doctor stored is Medecin.NumMedecin, not the NumMedecin parameter used by the
            ' searches above.
            SqlAjout("num_medecin", CShort(Medecin.NumMedecin), False)
            SqlAjout("num_patient", NumPatient, False)
            SqlAjout("date", CDate(sDateConsult), False)
            SqlAjout("nom", sNomConsult, False)
            SqlAjout("num_impaye", 0, False)

            ' Builds the text field: a leading sep0, five more sep0, six value/constant pairs,
            ' then optionally the rest of the copied text. When commentaire_tmp is empty, neither
            ' motif nor texte is added to the insert.
            Codecr = sep0
            If commentaire_tmp <> "" Then

                ' The five Extr results are discarded. Each pass appends one sep0, so Codecr holds
                ' six sep0 before the variable values.
                For i = 1 To 5
                    Extr(commentaire_tmp, 0)
                    Codecr = Codecr + sep0
                Next
                BaseUtil.IndexEnr(Variable, "num_patient-num_var-date")
                For i = 0 To 5
                    cod = ""
                    ' For i from 0 to 5, the variable numbers come from calcul_num_var_ext(9, 2)
                    ' through calcul_num_var_ext(9, 7). Each value is the patient's latest one
                    ' dated at or before sDateConsult. It is left empty when the seek lands on
                    ' another patient or variable, or when num_var is not above 1.
                    num_var = calcul_num_var_ext(9, i + 2)

                    Variable.MoveLast()
                    BaseUtil.SeekEnr(Variable, "<=", NumPatient, num_var, sDateConsult, Nothing, Nothing)
                    If Not NoMatch(Variable) And num_var > 1 Then
                        If Variable.Fields("num_patient").Value = NumPatient And Variable.Fields("num_var").Value = num_var Then
                            cod = Variable.Fields("valeur").Value
                        End If
                    End If
                    Codecr = Codecr + cod + sep0
                    ' Each value is followed by the fixed number &HC0C0C0 formatted as text, and
                    ' every part ends with sep0.
                    Codecr = Codecr + VB6.Format(&HC0C0C0) + sep0
                Next
                Extr(commentaire_tmp, 5)
                ' With preference 28 set, the old motif and the remainder of the copied text are
                ' carried over. Otherwise the motif is blanked and the text keeps only the rebuilt
                ' header.
                If bpref(28) = True Then
                    SqlAjout("motif", motif_tmp, False)
                    SqlAjout("texte", Codecr + Extr(commentaire_tmp, 0) + sep0, False)
                Else
                    SqlAjout("motif", "", False)
                    SqlAjout("texte", Codecr + sep0, False)
                End If
            End If

            'on vide ald/amc pour la nouvelle consultation
            Codecr = ""

            My.Forms.frmfpatient.differencesAdrFrm.useDifferencesGenerales = False

            ' The first code_feuille character is "0" whatever maj_ald returns; the second is "1"
            ' only when maj_amc returns a negative value. Example: maj_amc returning -1 gives
            ' "0100", any other result gives "0000".
            If maj_ald() < 0 Then
                Codecr = Codecr + "0"
            Else
                Codecr = Codecr + "0"
            End If
            If maj_amc(tbPatient.Fields("amc").Value) < 0 Then
                Codecr = Codecr + "1"
            Else
                Codecr = Codecr + "0"
            End If
            SqlAjout("code_feuille", Codecr + "00", False)
            SqlAjout("nomenclature", "", False)
            SqlAjout("montant", 0, False)
            SqlAjout("edition_feuille", False, False)
            SqlAjout("edition_ordonnance", False, False)
            SqlAjout("fse_signe", "", False)
            SqlAjout("dre_signe", "", False)
            SqlAjout("comp_signe", "", False)
            SqlAjout("comp_signe_dre", "", False)
            If bflagTLA Then
                SqlAjout("code_tla", 1, False)
            End If
            num_consult = SqlInsert(db_consult, "consult_data", 0)
            ' For a TLA consultation, the stored text is read back and rewritten with its first
            ' character dropped and sep0 plus sNomConsult put in front, so the consultation name
            ' opens the text.
            If bflagTLA Then
                strWhere = "where num = " & num_consult
                strchamp = ""
                strOrder = ""
                strSQLfrom = ""
                rConsult = SqlSelect(db_consult, "consult_data", strWhere, strchamp, strOrder, strSQLfrom, "", 0, False)
                If rConsult.RecordCount > 0 Then
                    Texte_tla = sep0 + sNomConsult & Mid(rConsult.Fields("texte").Value, 2)
                    SqlInit()
                    SqlAjout("texte", Texte_tla, False)
                    SqlUpdate(db_consult, "consult_data", "where num = " & num_consult, 0, False)
                End If
                rConsult.Close()
                rConsult = Nothing
            End If
            raz_num_consult(num_consult, False)
        End If
        ' Runs for reused and newly created consultations alike.
        CtrlConsultImpaye(num_consult, db_pat, db_consult, tbPatient, "")
        ' When FSE mode is on and the consultation number is above 1, a negative code_consult
        ' resets the code of the linked FSE and DRE rows to 0. A link with number 0 or less is
        ' left untouched.
        If mode_fse_patient <> 0 And num_consult > 1 Then
            SelEnrTb(num_consult, consult, IdErreurSelEnrTbMessageEtEnr0, "")
            If consult.Fields("code_consult").Value < 0 Then
                If consult.Fields("num_fse").Value > 0 Then
                    SqlInit()
                    SqlAjout("code", 0S, False)
                    SqlUpdate(db_pat, "fse_data", "where num = " & consult.Fields("num_fse").Value, 0, False)
                End If
                If consult.Fields("num_dre").Value > 0 Then
                    SqlInit()
                    SqlAjout("code", 0S, False)
                    SqlUpdate(db_pat, "dre_data", "where num = " & consult.Fields("num_dre").Value, 0, False)
                End If
            End If
        End If
        ' date_ferie is recomputed for sDateJour, not for sDateConsult.
        date_ferie = ctrl_jour_ferie(sDateJour)
    End Sub
    ''' <summary>
    ''' Returns True only when the consultation and its unpaid entries were deleted. It returns
    ''' False with nothing deleted when FSE removal throws, when the record is not found, or when
    ''' ctrl_efface_consult refuses, unless mode_rectifie_dre is set. The outer Catch shows the
    ''' error and keeps whatever result was set before it.
    ''' </summary>
    Public Function efface_consult(ByVal Numconsult As Integer, Optional ByRef FlgEffaceConsultJour As Object = Nothing) As Boolean
        Dim rImpaye As DAO.Recordset, rConsult As DAO.Recordset
        Dim rRecette_ As DAO.Recordset

        Try

            efface_consult = False

            ' effacement d'un impayé le cas échéant
            rConsult = SqlSelect(db_consult, "consult_data", "where num = " & Numconsult, "", "", "", "", 0, False)
            If rConsult.RecordCount > 0 Then
                ' si en impaye on supprime le reglement associé
                If rConsult.Fields("num_impaye").Value > 0 Then
                    ' The receipt is looked up only for the current doctor. If it belongs to
                    ' another doctor, or the user answers No, the payment is kept;
                    ' ctrl_efface_recette can still prevent efface_recette from running.
                    rImpaye = SqlSelect(db_pat, "impaye_data", "where num = " & rConsult.Fields("num_impaye").Value, "", "", "", "", 0, False)
                    If rImpaye.RecordCount > 0 Then
                        rRecette_ = SqlSelect(db_pat, "rec_data", "where num = " & rImpaye.Fields("num_recette").Value & " and num_medecin = " & Medecin.NumMedecin, "", "", "", "", 0, False)
                        If rRecette_.RecordCount > 0 Then
                            If MsgBox("Attention, cette facture a déjà été réglée ! Voulez-vous supprimer le règlement correspondant ?", vbExclamation Or vbQuestion Or vbYesNo) = vbYes Then
                                If ctrl_efface_recette(rImpaye.Fields("num_recette").Value) = True Then
                                    efface_recette(rImpaye.Fields("num_recette").Value)
                                End If
                            End If
                        End If
                        rRecette_.Close()
                        rRecette_ = Nothing
                    End If
                    rImpaye.Close()
                    rImpaye = Nothing
                End If
                Dim num_fse_suppr As Integer = rConsult.Fields("num_fse").Value
                If num_fse_suppr > 0 Then
                    If MsgBox("Attention, une FSE a été créée ! Voulez-vous la supprimer maintenant ?", vbExclamation Or vbQuestion Or vbYesNo) = vbYes Then
                        ' If removing the FSE fails, the user is told and the consultation is
                        ' not deleted.
                        Try
                            ' Loads the FSE set for this number into rsfse before supprimerFSE
                            ' removes it.
                            Dim optionsSelectionFse = New ZenveLio.structures_publiques_fse.optionsSelectionFseStr
                            optionsSelectionFse.numFse = num_fse_suppr
                            optionsSelectionFse.selectionToutesFse = True
                            ZenveLio.structures_publiques_fse.rsfse = ZenveLio.Interface_entree_cps.getFeuillesDeSoins(optionsSelectionFse)
                            ZenveLio.interface_entree_Transmission.supprimerFSE(num_fse_suppr)
                        Catch ex As Exception
                            MsgBox(ex.Message, vbOKOnly + vbExclamation, "efface_consult")
                            rConsult.Close()
                            rConsult = Nothing
                            Exit Function
                        End Try

                    End If
                End If
            End If
            rConsult.Close()
            rConsult = Nothing

            'effacement de la consultation
            'Si flag FLG_RECTIFIE_DRE est activé alors on efface la consultation sans demander confirmation c.f.Traitement dans ctrl_efface_consult qui teste la meme chose
            'en provenance de traite_rectification_dre
            If SelEnrTb(Numconsult, consult, IdErreurSelEnrTbMessageEtEnr0, "") Then
                efface_consult = ctrl_efface_consult(Numconsult, FlgEffaceConsultJour)
            End If

            ' In DRE rectification mode the result is forced to True, so deletion goes ahead even
            ' when SelEnrTb did not find the consultation.
            If mode_rectifie_dre Then
                efface_consult = True
            End If
            If efface_consult = True Then

                'effacement des impayés correspondant
                raz_num_consult(Numconsult, True)
                BasBase.DeleteEnr(consult, Numconsult, Nothing)
                BaseUtil.IndexEnr(impaye, "type_origine-num_origine")
                ' Each pass seeks again from the index because the previous match was just
                ' deleted. Entries are matched by type_origine 1 and the negated consultation
                ' number, so consultation 42 removes every entry with num_origine -42.
                Do
                    BaseUtil.SeekEnr(impaye, "=", 1S, -Numconsult, Nothing, Nothing, Nothing)
                    If NoMatch(impaye) Then Exit Do
                    BasBase.DeleteEnr(impaye, impaye.Fields("num").Value, Nothing)
                Loop
                ' Clears the shared current consultation, so a later init_consult searches again
                ' instead of keeping the deleted number.
                num_consult = 0
            End If
        Catch ex As Exception
            ' Reports through Err rather than ex; the return value stays as it was when the error
            ' occurred.
            MsgBox(Err.Number & " : " & Err.Description, vbOKOnly + vbExclamation, "efface_consult")
        End Try

    End Function
    ''' <summary>
    ''' Returns ctrl_efface_recette's answer for an existing receipt, and False when lNumRecette is
    ''' not found; rows change only when it returns True. rImpaye is reused in turn as a clone of
    ''' the recette, impaye and paiement tables.
    ''' </summary>
    Public Function efface_recette(ByVal lNumRecette As Integer) As Boolean
        Dim rImpaye As DAO.Recordset
        Dim rFse_ As DAO.Recordset, rRecette_ As DAO.Recordset
        Dim lNumConsult As Integer
        Dim rConsult_ As DAO.Recordset
        Dim TypeOrigine As Boolean
        rRecette_ = Nothing
        rImpaye = Nothing
        rFse_ = Nothing
        rConsult_ = Nothing

        'effacement d'une recette
        OuvertureTableClone(rImpaye, recette)
        If SelEnrTb(lNumRecette, rImpaye, IdErreurSelEnrTbMessageEtEnr0, "") Then
            efface_recette = ctrl_efface_recette(lNumRecette)
        End If
        If efface_recette = True Then
            rImpaye.Close()
            rImpaye = Nothing

            'effacement de l'impaye correspondant
            OuvertureTableClone(rImpaye, impaye)
            OuvertureTableClone(rFse_, rFse)
            OuvertureTableClone(rRecette_, rDre)
            OuvertureTableClone(rConsult_, consult)
            BaseUtil.IndexEnr(rImpaye, "num_recette")

            BaseUtil.SeekEnr(rImpaye, "=", lNumRecette, Nothing, Nothing, Nothing, Nothing)
            lNumConsult = 0
            ' Releases each unpaid entry paid by this receipt by setting num_recette to 0 and
            ' clearing montant_fse. The loop seeks again instead of moving next and ends only when
            ' no row with this receipt number is left, so it relies on the SQL update being
            ' visible to the clone.
            While Not (rImpaye.EOF Or rImpaye.NoMatch)

                If rImpaye.Fields("num_recette").Value <> lNumRecette Then Exit While
                If rImpaye.Fields("type_origine").Value = 1 Then
                    TypeOrigine = True
                Else
                    TypeOrigine = False
                End If
                ' For consultation-origin entries (type_origine 1), the rConsult_ clone is
                ' positioned on that consultation.
                If TypeOrigine Then
                    SelEnrTb(rImpaye.Fields("num_origine").Value, rConsult_, IdErreurSelEnrTbMessageEtEnr0, "")
                End If
                SqlInit()
                SqlAjout("num_recette", 0, False)
                SqlAjout("montant_fse", "", False)
                SqlUpdate(db_pat, "impaye_data", "where num = " & rImpaye.Fields("num").Value, 0, False)
                BaseUtil.SeekEnr(rImpaye, "=", lNumRecette, Nothing, Nothing, Nothing, Nothing)
            End While
            ' Entries that originate from the receipt itself (type_origine 2, num_origine equal to
            ' lNumRecette) are deleted outright rather than released.
            BaseUtil.IndexEnr(rImpaye, "type_origine-num_origine")
            BaseUtil.SeekEnr(rImpaye, "=", 2S, lNumRecette, Nothing, Nothing, Nothing)
            While Not (rImpaye.NoMatch Or rImpaye.EOF)
                If rImpaye.Fields("type_origine").Value <> 2 Or
                    rImpaye.Fields("num_origine").Value <> lNumRecette Then Exit While
                BasBase.DeleteEnr(rImpaye, Nothing, Nothing)
                rImpaye.MoveNext()
            End While

            ' effacement du paiament associe
            OuvertureTableClone(rImpaye, paiement)
            BaseUtil.IndexEnr(rImpaye, "num_recette")

            BaseUtil.SeekEnr(rImpaye, "=", lNumRecette, Nothing, Nothing, Nothing, Nothing)
            ' Payment rows are deleted in num_recette order, with MoveNext after each deletion,
            ' until the receipt number changes.
            While Not (rImpaye.EOF Or rImpaye.NoMatch)

                If rImpaye.Fields("num_recette").Value <> lNumRecette Then Exit While

                BasBase.DeleteEnr(rImpaye, Nothing, Nothing)
                rImpaye.MoveNext()
            End While

            ' effacement de la recette
            OuvertureTableClone(rImpaye, recette)
            ' The receipt row is deleted last, after every row that points to it.
            SelEnrTb(lNumRecette, rImpaye, IdErreurSelEnrTbMessageEtEnr0, "")
            BasBase.DeleteEnr(rImpaye, Nothing, Nothing)
            rFse_.Close()
            rFse_ = Nothing
            rRecette_.Close()
            rRecette_ = Nothing
            rConsult_.Close()
            rConsult_ = Nothing
        End If
        ' Closes the recette clone when nothing was deleted, and the last clone opened otherwise.
        rImpaye.Close()
        rImpaye = Nothing
    End Function
  
End Module
